' Loads a timetable data file into the module's global tables. Files with the .idex extension are
' handed to funGetIdexFileSetting; any other file is parsed as a comma-separated sequential file,
' one field at a time, with the VB Input statement. The file is a fixed series of sections: HEAD,
' OPTION, CLASS, ROOM, LESSON, TEACH, SJYUGYO and JUGYO, each opened by a marker string and a
' number. The characters of sReadFLG decide, section by section, whether values are stored or read
' and thrown away, so the file position stays aligned either way. Loaded records are appended
' after the entries already in memory, and every cross-reference is shifted by the counts captured
' at the start. Afterwards teachers are matched to classes by name, AI2020 preparation runs, and
' the selection arrays are resized.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Management


Partial Module fileinout
    '   Function: funGetIdeFile2：Ideaファイルを読み込む
    '===========================================================================
    Public Function funGetIdeFile2(ByRef FileName As String, ByVal sReadFLG As String) As Integer

        ' The newer format has its own reader. Its result is returned as-is, and on this path the
        ' il reentrancy flag is neither checked nor set.
        If Path.GetExtension(FileName) = ".idex" Then
            Return funGetIdexFileSetting(FileName, sReadFLG)
        End If

        ' Handle from FreeFile. As a local Integer it is 0 until FreeFile runs, which the error
        ' handler checks before closing.
        Dim gFileNo As Integer
        ' dum_aa, dum_a, intDNum, intNUM, intBLK and similar locals mostly receive fields that are
        ' read only to move past them.
        Dim ii, ij, dum_aa, dum_a, Temp1 As Integer
        Dim intDNum, intNUM, intBLK, intGLen, intGrp, intGrp2 As Integer
        Dim sDate As String
        Dim sTime As String
        Dim sBak As String
        Dim dum_NUM As Integer
        Dim dum_LEN As Integer
        Dim dum_RNUM As Integer
        Dim dum_DROOM As Integer
        Dim dum_DAY As Integer
        Dim dum_KAM As Integer
        ' Reused for each record to hold the expanded colour/option string before it is split into
        ' colour, print order and, for lessons, flag values.
        Dim fstriNMExpand2 As tbl1416

        Dim strGakkoFLG As String
        strGakkoFLG = ""

        ' 1 is returned when a load is already running. il guards against reentry and is cleared
        ' on both the success exit and the error exit.
        funGetIdeFile2 = 1
        If il = True Then
            Exit Function
        Else
            il = True
        End If
        ' 初期設定

        On Error GoTo ERR_funGetIdeFile2

        ' Counts before loading. Every number read from the file is shifted by these, so new
        ' records land after the existing ones. They are captured once because gintClass and the
        ' others grow as each section finishes, while later sections still need the original bases
        ' for their links.
        Dim dum_Class As Integer = gintClass
        Dim dum_Room As Integer = gintRoom
        Dim dum_Lesson As Integer = gintLesson
        Dim dum_Teach As Integer = gintTeach
        Dim dum_SJyugyo As Integer = gintSJyugyo
        Dim dum_Jyugyo As Integer = gintJyugyo

        ' From here on, 0 means success. The error handler replaces it with Err.Number.
        funGetIdeFile2 = 0

        gFileNo = FreeFile()
        FileOpen(gFileNo, FileName, OpenMode.Input)

        ' Preamble: a code marker, two integers, a date, a time and one more integer. Only the
        ' marker and, with H, the date and time are kept.
        Input(gFileNo, dum_aa) : Input(gFileNo, ij) : Input(gFileNo, intDNum)
        Input(gFileNo, sDate) : Input(gFileNo, sTime)
        Input(gFileNo, intNUM)

        ' Any marker other than 2000 raises 1098, which is reported as a damaged file or a
        ' different character code.
        If dum_aa <> 2000 Then     '字コード を見て １９８７を確認する。2000なら、新文字コード。
            Err.Raise(1098)
        End If

        ' H as the first flag character takes over the saved date and time from the file. CDate
        ' raises an error if the text is not a date, which ends in the generic read-error message.
        If Mid(sReadFLG, 1, 1) = "H" Then
            gSavedDate = CDate(sDate)
            gSavedTime = CDate(sTime)
        End If
        ' Each section starts with a marker string followed by one number. For HEAD the number is
        ' discarded; for the later sections it is the record count.
        Input(gFileNo, sBak)
        Input(gFileNo, dum_aa)
        If sBak <> "HEAD:" Then
            Err.Raise(1099)
        End If
        ' With H, the school settings, names, day and period labels and the base option string are
        ' loaded into globals.
        If Mid(sReadFLG, 1, 1) = "H" Then
            Input(gFileNo, gintGakkoAR(1))
            Input(gFileNo, gintGakkoAR(2))
            Input(gFileNo, gintGakkoAR(3))
            Input(gFileNo, gintGakkoAR(4))
            Input(gFileNo, gintGakkoAR(5))
            Input(gFileNo, gintGakkoAR(6))
            Input(gFileNo, gstrGName)
            Input(gFileNo, gstrJName)

            Input(gFileNo, gintHiruyasumi)

            ' The day count is followed by exactly 14 labels, and the period count below by
            ' exactly 16, whatever the counts say.
            Input(gFileNo, gintDay)
            Input(gFileNo, gstrDay(1))
            Input(gFileNo, gstrDay(2))
            Input(gFileNo, gstrDay(3))
            Input(gFileNo, gstrDay(4))
            Input(gFileNo, gstrDay(5))
            Input(gFileNo, gstrDay(6))
            Input(gFileNo, gstrDay(7))
            Input(gFileNo, gstrDay(8))
            Input(gFileNo, gstrDay(9))
            Input(gFileNo, gstrDay(10))
            Input(gFileNo, gstrDay(11))
            Input(gFileNo, gstrDay(12))
            Input(gFileNo, gstrDay(13))
            Input(gFileNo, gstrDay(14))

            Input(gFileNo, gintHour)
            Input(gFileNo, gstrHour(1))
            Input(gFileNo, gstrHour(2))
            Input(gFileNo, gstrHour(3))
            Input(gFileNo, gstrHour(4))
            Input(gFileNo, gstrHour(5))
            Input(gFileNo, gstrHour(6))
            Input(gFileNo, gstrHour(7))
            Input(gFileNo, gstrHour(8))
            Input(gFileNo, gstrHour(9))
            Input(gFileNo, gstrHour(10))
            Input(gFileNo, gstrHour(11))
            Input(gFileNo, gstrHour(12))
            Input(gFileNo, gstrHour(13))
            Input(gFileNo, gstrHour(14))
            Input(gFileNo, gstrHour(15))
            Input(gFileNo, gstrHour(16))

            ' Last HEAD field. fstriNMExpand turns it into gintKihon, whose iNM every loaded
            ' record later clones into its own iOPT.
            Input(gFileNo, sBak)
            gintKihon = fstriNMExpand(sBak)
        Else

            ' Without H, the same 42 fields are consumed (9 settings, 15 day fields, 17 period
            ' fields and 1 option string), so the reader still arrives at OPTION:.
            Input(gFileNo, dum_aa) : Input(gFileNo, ij) : Input(gFileNo, intNUM)
            Input(gFileNo, intBLK) : Input(gFileNo, intGLen) : Input(gFileNo, intGrp)
            Input(gFileNo, sBak) : Input(gFileNo, sBak)
            Input(gFileNo, dum_aa) : Input(gFileNo, dum_aa)
            Input(gFileNo, sBak)

            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)

            Input(gFileNo, dum_aa)
            Input(gFileNo, sBak)

            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)

            Input(gFileNo, sBak)
            Input(gFileNo, sBak)
            Input(gFileNo, sBak)

        End If

        ' A missing or misplaced marker raises 1099, reported as a damaged file or a file not in
        ' this application's format.
        Input(gFileNo, sBak)
        Input(gFileNo, dum_aa)
        If sBak <> "OPTION:" Then
            Err.Raise(1099)
        End If
        ' 追加の分岐
        If Mid(sReadFLG, 1, 1) = "H" Then
            ' gintOPTKamMAX is the highest row index, so MAX+1 rows of four values follow. For
            ' example, 2 means rows 0, 1 and 2, twelve values in all.
            Input(gFileNo, gintOPTKamMAX)
            For ii = 0 To gintOPTKamMAX
                Input(gFileNo, gintOPTKam(0, ii))
                Input(gFileNo, gintOPTKam(1, ii))
                Input(gFileNo, gintOPTKam(2, ii))
                Input(gFileNo, gintOPTKam(3, ii))
            Next ii
        Else
            ' The same rows are read without being stored.
            Input(gFileNo, dum_aa)
            For ii = 0 To dum_aa
                Input(gFileNo, dum_a)
                Input(gFileNo, intDNum)
                Input(gFileNo, intNUM)
                Input(gFileNo, intBLK)
            Next ii
        End If
        ' 追加の分岐
        Input(gFileNo, gintSIKO)
        ' These option fields are stored whatever sReadFLG says.
        Input(gFileNo, gintABC)
        Input(gFileNo, gintONAJI)
        Input(gFileNo, gintOPTMAX)

        Input(gFileNo, gintOPTREN)
        Input(gFileNo, gintOPTGOZEN)
        Input(gFileNo, gintOPTYOKO)

        ' Kept aside and applied to gintOBIFLG below.
        Input(gFileNo, dum_aa)

        ' gintOPTREN appears twice in the file. This second read replaces the value stored a few
        ' fields earlier.
        Input(gFileNo, gintOPTREN)
        Input(gFileNo, intDNum)
        Input(gFileNo, sBak)
        Input(gFileNo, sBak)
        Input(gFileNo, sBak)
        ' A stored value above 1 carries an extra 100. For example, 101 becomes gintOPTYOKO 1 with
        ' gintTCLSRen 1, while 0 or 1 keep their value and clear gintTCLSRen.
        If gintOPTYOKO > 1 Then
            gintTCLSRen = 1
            gintOPTYOKO = gintOPTYOKO - 100
        Else
            gintTCLSRen = 0
        End If

        ' 0 in the file keeps the magnitude of the current gintOBIFLG but forces it negative (3
        ' becomes -3, and -3 stays -3). Any other value replaces it outright.
        If dum_aa = 0 Then
            gintOBIFLG = -System.Math.Abs(gintOBIFLG)
        Else
            gintOBIFLG = dum_aa
        End If

        ' 追加の分岐
        If Mid(sReadFLG, 2, 1) = "C" Then
            'A classを読み込む
            Input(gFileNo, sBak)
            ' dum_aa is the number of data records. Every table section also carries a leading
            ' record 0 before them.
            Input(gFileNo, dum_aa)
            If sBak <> "CLASS:" Then
                Err.Raise(1099)
            End If

            ' With 5 classes in memory and 3 in the file, the upper bound becomes 9. The new
            ' records go to slots 6 to 8, leaving one spare slot.
            ReDim Preserve Class_Renamed(gintClass + dum_aa + 1)                        '+1は　0から数える分。
            FixClass(Class_Renamed)
            ' The companion InClass2020 table is resized to the same bound and then reinitialised
            ' by InitTbINand2.
            ReDim Preserve InClass2020(gintClass + dum_aa + 1)
            ReDim Preserve InClass2020(gintClass + dum_aa + 1)
            InitTbINand2(InClass2020)

            ' The first pass, ii = dum_Class, reads the file's record 0 (12 fields) without
            ' writing anything. The entry already at dum_Class, or slot 0 of an empty table, is
            ' therefore left alone, and file record n lands at dum_Class + n.
            For ii = dum_Class To dum_Class + dum_aa
                If ii = dum_Class Then
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak)
                Else
                    ' Record layout: own number, three names, a school flag, a linked room number,
                    ' intLEN, three attributes, a lock value and a colour string. That is 12
                    ' fields, the same count the skip branch reads.
                    Input(gFileNo, dum_NUM) : Input(gFileNo, Class_Renamed(ii).strName) : Input(gFileNo, Class_Renamed(ii).strName1) : Input(gFileNo, Class_Renamed(ii).strName2)
                    Input(gFileNo, strGakkoFLG) : If strGakkoFLG IsNot Nothing Then Class_Renamed(ii).intSchool = GakkoFLG_to_Int(strGakkoFLG)

                    ' For example, file number 2 with 5 classes already loaded becomes 7.
                    Class_Renamed(ii).intNum = dum_NUM + dum_Class
                    Input(gFileNo, dum_LEN) : Input(gFileNo, Class_Renamed(ii).intLEN)
                    Input(gFileNo, Class_Renamed(ii).strZoku1) : Input(gFileNo, Class_Renamed(ii).strZoku2)
                    Input(gFileNo, Class_Renamed(ii).strZoku3) : Class_Renamed(ii).strZoku4 = ""
                    ' A room link is kept only when rooms are loaded in the same call, and it is
                    ' then shifted by the old room count. Otherwise no matching room exists, so 0
                    ' is stored.
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        Class_Renamed(ii).intRoom = dum_LEN + dum_Room
                    Else
                        Class_Renamed(ii).intRoom = 0
                    End If

                    Input(gFileNo, Class_Renamed(ii).iLock)
                    Input(gFileNo, sBak)
                    fstriNMExpand2 = fstriNMExpand(sBak)
                    ' ilColorJunCONV fills the colour and print-order fields from the expanded
                    ' string.
                    ilColorJunCONV(fstriNMExpand2, Class_Renamed(ii).lngColor, Class_Renamed(ii).intPRTJun)
                    ' intSchool is assigned again here from GintGakkoFLG, replacing the value
                    ' taken from the record's flag field.
                    Class_Renamed(ii).intSchool = GintGakkoFLG
                    Class_Renamed(ii).optMASK = 0      '予定在
                    ' Clone gives each record its own array, so changing one record's options does
                    ' not touch gintKihon or other records.
                    Class_Renamed(ii).iOPT.iNM = gintKihon.iNM.Clone
                End If
            Next
            ' The count advances only after the whole loop. If a read fails inside the loop, the
            ' handler runs first and gintClass keeps its old value.
            gintClass = gintClass + dum_aa
        Else
            'B classを読み飛ばす
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "CLASS:" Then
                Err.Raise(1099)    '顧問データなし
            End If
            ' Reads dum_aa + 1 records of 12 fields each (record 0 plus the data records),
            ' matching the reading branch.
            For ii = 0 To dum_aa
                Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, sBak)
            Next ii
        End If

        ' 追加の分岐

        If Mid(sReadFLG, 3, 1) = "R" Then
            ' 教室情報を取得する
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "ROOM:" Then
                Err.Raise(1099)
            End If

            ' Same append scheme as CLASS, using Room and InRoom2020.
            ReDim Preserve Room(gintRoom + dum_aa + 1)        '+1は　0から数える分。
            ReDim Preserve InRoom2020(gintRoom + dum_aa + 1)
            ReDim Preserve InRoom2020(gintRoom + dum_aa + 1)
            FixClass(Room)
            InitTbINand2(InRoom2020)

            For ii = dum_Room To dum_Room + dum_aa
                If ii = dum_Room Then
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak)
                Else
                    ' In room records, the first number is the room's own number (dum_LEN) and the
                    ' sixth field is the linked class (dum_NUM). This is the reverse of how those
                    ' variables are used in CLASS.
                    Input(gFileNo, dum_LEN) : Input(gFileNo, Room(ii).strName) : Input(gFileNo, Room(ii).strName1) : Input(gFileNo, Room(ii).strName2)
                    Input(gFileNo, strGakkoFLG) : If strGakkoFLG IsNot Nothing Then Room(ii).intSchool = GakkoFLG_to_Int(strGakkoFLG)

                    Room(ii).intNum = dum_LEN + dum_Room
                    Input(gFileNo, dum_NUM) : Input(gFileNo, Room(ii).intLEN)
                    Input(gFileNo, Room(ii).strZoku1) : Input(gFileNo, Room(ii).strZoku2)
                    Input(gFileNo, Room(ii).strZoku3) : Room(ii).strZoku4 = ""

                    ' The class link is shifted by the pre-load class count, and only when classes
                    ' are loaded too.
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Room(ii).intRoom = dum_NUM + dum_Class
                    Else
                        Room(ii).intRoom = 0
                    End If

                    Input(gFileNo, Room(ii).iLock)
                    Input(gFileNo, sBak)
                    fstriNMExpand2 = fstriNMExpand(sBak)
                    ilColorJunCONV(fstriNMExpand2, Room(ii).lngColor, Room(ii).intPRTJun)
                    Room(ii).intSchool = GintGakkoFLG
                    Room(ii).iOPT.iNM = gintKihon.iNM.Clone '予定在
                End If
                'ii =　0を飛ばす。0は全部の代表値　なので。
            Next
            ' Room records read earlier in this call linked to dum_Room, which is unaffected by
            ' this update.
            gintRoom = gintRoom + dum_aa
        Else
            ' 教室情報を飛ばす
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "ROOM:" Then
                Err.Raise(1099)
            End If
            For ii = 0 To dum_aa
                Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, sBak)
            Next
        End If

        ' 追加の分岐

        If Mid(sReadFLG, 4, 1) = "L" Then
            ' 授業日数を取得する
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "LESSON:" Then
                Err.Raise(1099)
            End If

            ' Same append scheme as CLASS, using Lesson and InLesson2020.
            ReDim Preserve Lesson(gintLesson + dum_aa + 1)
            ReDim Preserve InLesson2020(gintLesson + dum_aa + 1)
            ReDim Preserve InLesson2020(gintLesson + dum_aa + 1)
            FixLesson(Lesson)
            InitTbINand2(InLesson2020)

            For ii = dum_Lesson To dum_Lesson + dum_aa
                If ii = dum_Lesson Then
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak)
                Else
                    ' Lesson records: own number, three names, a school flag, then a linked room
                    ' number and intLEN.
                    Input(gFileNo, dum_LEN) : Input(gFileNo, Lesson(ii).strName) : Input(gFileNo, Lesson(ii).strName1) : Input(gFileNo, Lesson(ii).strName2)
                    Input(gFileNo, strGakkoFLG) : If strGakkoFLG IsNot Nothing Then Lesson(ii).intSchool = GakkoFLG_to_Int(strGakkoFLG)
                    Lesson(ii).intNum = dum_LEN + dum_Lesson

                    Input(gFileNo, dum_NUM) : Input(gFileNo, Lesson(ii).intLEN)
                    Input(gFileNo, Lesson(ii).strZoku1) : Input(gFileNo, Lesson(ii).strZoku2)
                    Input(gFileNo, Lesson(ii).strZoku3)
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        Lesson(ii).intRoom = dum_NUM + dum_Room
                    Else
                        Lesson(ii).intRoom = 0
                    End If

                    Input(gFileNo, Lesson(ii).iLock)
                    Input(gFileNo, sBak)
                    fstriNMExpand2 = fstriNMExpand(sBak)
                    ilColorJunCONV(fstriNMExpand2, Lesson(ii).lngColor, Lesson(ii).intPRTJun)
                    ' For lessons, the expanded colour string also carries scheduling values in
                    ' iNM(0,4) to iNM(0,8).
                    Lesson(ii).intNOCount = fstriNMExpand2.iNM(0, 8)

                    ' Stored values are one higher than the setting, so iNM(0,7) = 2 gives 1. Any
                    ' positive result also sets int2PDState to 2 before the range check below. For
                    ' example, 3 gives int2PDay 2, then state 2, and then int2PDay is reset to 0.
                    Lesson(ii).int2PDay = fstriNMExpand2.iNM(0, 7) - 1

                    If Lesson(ii).int2PDay > 0 Then
                        Lesson(ii).int2PDState = 2
                    End If

                    ' int2PDay, int2DayRun and int2NoAFTN are kept to 0 or 1. Anything else
                    ' becomes 0, including the -1 that a stored 0 produces.
                    If Lesson(ii).int2PDay < 0 Or Lesson(ii).int2PDay > 1 Then
                        Lesson(ii).int2PDay = 0
                    End If

                    Lesson(ii).int2DayRun = fstriNMExpand2.iNM(0, 6) - 1
                    If Lesson(ii).int2DayRun < 0 Or Lesson(ii).int2DayRun > 1 Then
                        Lesson(ii).int2DayRun = 0
                    End If

                    ' Only a stored 2 turns optMASK on.
                    If fstriNMExpand2.iNM(0, 5) = 2 Then    '1のはずだが？
                        Lesson(ii).optMASK = 1
                    Else
                        Lesson(ii).optMASK = 0                '予定在
                    End If
                    Lesson(ii).int2NoAFTN = fstriNMExpand2.iNM(0, 4) - 1
                    If Lesson(ii).int2NoAFTN < 0 Or Lesson(ii).int2NoAFTN > 1 Then
                        Lesson(ii).int2NoAFTN = 0
                    End If

                    Lesson(ii).intSchool = GintGakkoFLG

                    Lesson(ii).iOPT.iNM = gintKihon.iNM.Clone

                    ' intCareAFTN starts equal to the range-checked int2NoAFTN.
                    Lesson(ii).intCareAFTN = Lesson(ii).int2NoAFTN

                    ' 17/4/24 追加
                End If
            Next
            ' As with classes, the count moves only after every record has been read.
            gintLesson = gintLesson + dum_aa
        Else
            ' 授業日数を飛ばす
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "LESSON:" Then
                Err.Raise(1099)
            End If
            For ii = 0 To dum_aa
                Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, sBak)
            Next
        End If

        ' 追加の分岐

        If Mid(sReadFLG, 5, 1) = "T" Then
            ' 先生情報を取得する
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "TEACH:" Then
                Err.Raise(1099)
            End If

            ' Same append scheme as CLASS, using Teach and InTeach2020.
            ReDim Preserve Teach(gintTeach + dum_aa + 1)
            ReDim Preserve InTeach2020(gintTeach + dum_aa + 1)
            ReDim Preserve InTeach2020(gintTeach + dum_aa + 1)
            FixTeach(Teach)
            InitTbINand2(InTeach2020)

            For ii = dum_Teach To dum_Teach + dum_aa
                ' The TEACH record 0 has 18 fields, six more than in the other sections, matching
                ' the longer data records below.
                If ii = dum_Teach Then
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, intNUM) : Input(gFileNo, intBLK) : Input(gFileNo, sBak)
                Else
                    ' Teacher records: own number, three names, a school flag, a linked class
                    ' number (dum_LEN), intLEN, five attributes, a packed option string, then
                    ' three options, a lock value and a colour string.
                    Input(gFileNo, dum_NUM) : Input(gFileNo, Teach(ii).strName) : Input(gFileNo, Teach(ii).strName1) : Input(gFileNo, Teach(ii).strName2)
                    Input(gFileNo, strGakkoFLG) : If strGakkoFLG IsNot Nothing Then Teach(ii).intSchool = GakkoFLG_to_Int(strGakkoFLG)

                    Teach(ii).intNum = dum_NUM + dum_Teach
                    Input(gFileNo, dum_LEN) : Input(gFileNo, Teach(ii).intLEN)
                    Input(gFileNo, Teach(ii).strZoku1) : Input(gFileNo, Teach(ii).strZoku2)
                    Input(gFileNo, Teach(ii).strZoku3) : Input(gFileNo, Teach(ii).strZoku4)
                    Input(gFileNo, Teach(ii).strZoku5)
                    ' Packed option string: the first character goes to opt1JKN, the second to
                    ' optONAJ ('-' means 0), the third and fourth to optNJKN, and the rest to
                    ' strZoku6. For example, '3-125X' gives 3, 0, '12' and '5X'. A string shorter
                    ' than 4 sets only opt1JKN, and an empty string leaves opt1JKN at 0.
                    Input(gFileNo, sBak)
                    Teach(ii).opt1JKN = 0   '予定在
                    Teach(ii).strZoku6 = ""
                    If sBak <> "" Then
                        Teach(ii).opt1JKN = Val(VB.Left(sBak, 1))
                        '2020なら10PON等が書き込まれている。エラーに注意。
                        If Len(sBak) >= 4 Then
                            If Mid(sBak, 2, 1) <> "-" Then Teach(ii).optONAJ = Mid(sBak, 2, 1) Else Teach(ii).optONAJ = 0  '同人数は数字1桁
                        End If

                        If Len(sBak) >= 4 Then Teach(ii).optNJKN = Mid(sBak, 3, 2)     'なか時限は　2桁
                        If Len(sBak) > 4 Then
                            Teach(ii).strZoku6 = Mid(sBak, 5)
                        End If

                    End If
                    ' The class link is shifted by the pre-load class count when classes are
                    ' loaded too. The name match after the file is closed can replace it.
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Teach(ii).intRoom = dum_LEN + dum_Class
                    Else
                        Teach(ii).intRoom = 0
                    End If

                    ' An intLEN of 0 is raised to 1, so every loaded teacher has a length of at
                    ' least 1.
                    If Teach(ii).intLEN = 0 Then
                        Teach(ii).intLEN = 1
                    End If


                    '教科　連続　時間数ＭＡＸ　５
                    Input(gFileNo, Teach(ii).optRENZOK)
                    Input(gFileNo, Teach(ii).optMAX)
                    Input(gFileNo, Teach(ii).optMASK)
                    Input(gFileNo, Teach(ii).iLock)
                    Input(gFileNo, sBak)

                    ' Only iNM is taken from the expanded string here, as a clone, before the
                    ' colour conversion.
                    fstriNMExpand2.iNM = fstriNMExpand(sBak).iNM.Clone
                    ilColorJunCONV(fstriNMExpand2, Teach(ii).lngColor, Teach(ii).intPRTJun)

                    Teach(ii).intSchool = GintGakkoFLG

                    Teach(ii).iOPT.iNM = gintKihon.iNM.Clone

                End If
            Next
            ' The count moves only after the loop completes.
            gintTeach = gintTeach + dum_aa
        Else
            ' 教員情報を飛ばす
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "TEACH:" Then
                Err.Raise(1099)
            End If
            ' Skips dum_aa + 1 records of 18 fields each.
            For ii = 0 To dum_aa
                Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, intNUM) : Input(gFileNo, intBLK) : Input(gFileNo, sBak)
            Next
        End If

        ' 追加の分岐

        If Mid(sReadFLG, 6, 1) = "J" Then
            ' 捨アグループを読み込む
            Input(gFileNo, sBak)
            Input(gFileNo, dum_aa)
            If sBak <> "SJYUGYO:" Then
                Err.Raise(1099) 'ヘッダーエラー
            End If

            ' Sentaku is resized with one spare slot and reinitialised by InitTbGOUDO. Unlike the
            ' earlier tables, it has no companion table.
            ReDim Preserve Sentaku(gintSJyugyo + dum_aa + 1)
            InitTbGOUDO(Sentaku)
            ' Record 0 here is variable in length. After six fixed fields, it holds a count with
            ' rows 0 to count of six fields each, then a second count with rows 1 to count of five
            ' fields each. Both lists are read only to stay aligned.
            For ii = dum_SJyugyo To dum_SJyugyo + dum_aa
                '選択授業に代入
                If ii = dum_SJyugyo Then
                    '何もしないが、行数を読み込む
                    Input(gFileNo, dum_a)
                    Input(gFileNo, sBak)
                    Input(gFileNo, sBak)
                    Input(gFileNo, sBak)
                    Input(gFileNo, dum_a)
                    Input(gFileNo, sBak)
                    Input(gFileNo, dum_a)
                    For ij = 0 To dum_a
                        Input(gFileNo, intBLK)
                        Input(gFileNo, intGLen)
                        Input(gFileNo, intGrp)
                        Input(gFileNo, intGrp2)
                        Input(gFileNo, sBak)
                        Input(gFileNo, sBak)
                    Next
                    Input(gFileNo, dum_a)
                    For ij = 1 To dum_a
                        Input(gFileNo, intBLK)
                        Input(gFileNo, intGLen)
                        Input(gFileNo, intGrp)
                        Input(gFileNo, intGrp2)
                        Input(gFileNo, Temp1)
                    Next
                Else
                    ' Data record: own number, three names, a lock value and a colour string,
                    ' followed by the two counted lists.
                    Input(gFileNo, dum_NUM)
                    Input(gFileNo, Sentaku(ii).strName) : Input(gFileNo, Sentaku(ii).strName1) : Input(gFileNo, Sentaku(ii).strName2)
                    Sentaku(ii).intNum = dum_NUM + dum_SJyugyo

                    Input(gFileNo, Sentaku(ii).iLock)
                    Input(gFileNo, sBak)
                    fstriNMExpand2 = fstriNMExpand(sBak)
                    ilColorJunCONV(fstriNMExpand2, Sentaku(ii).lngColor, Sentaku(ii).intPRTJun)

                    Sentaku(ii).iOPT = gintKihon.iNM.Clone 'gintkihonは配列ではなく型であろう。。

                    'Sentakuは１コマ目固定で使う関係上か、下記はいらないはず。
                    Input(gFileNo, Sentaku(ii).intCRLTMAX)
                    ' intCRLTMAX is the highest row index, so rows 0 to intCRLTMAX follow. Each
                    ' row gives class, lesson, room and teacher numbers, then a flag and a name.
                    For ij = 0 To Sentaku(ii).intCRLTMAX
                        Input(gFileNo, dum_LEN)
                        Input(gFileNo, dum_DAY)
                        Input(gFileNo, dum_RNUM)
                        Input(gFileNo, dum_KAM)
                        Input(gFileNo, Sentaku(ii).CRLT(ij).jFlg)
                        Input(gFileNo, Sentaku(ii).JName(ij))

                        ' Each link is shifted by its table's pre-load count, or set to 0 when
                        ' that table is not loaded in this call.
                        If Mid(sReadFLG, 2, 1) = "C" Then
                            Sentaku(ii).CRLT(ij).intC = dum_LEN + dum_Class
                        Else
                            Sentaku(ii).CRLT(ij).intC = 0
                        End If
                        If Mid(sReadFLG, 3, 1) = "R" Then
                            Sentaku(ii).CRLT(ij).intR = dum_RNUM + dum_Room
                        Else : Sentaku(ii).CRLT(ij).intR = 0
                        End If

                        If Mid(sReadFLG, 4, 1) = "L" Then
                            Sentaku(ii).CRLT(ij).intL = dum_DAY + dum_Lesson
                        Else
                            Sentaku(ii).CRLT(ij).intL = 0
                        End If
                        If Mid(sReadFLG, 5, 1) = "T" Then
                            Sentaku(ii).CRLT(ij).intT = dum_KAM + dum_Teach
                        Else
                            Sentaku(ii).CRLT(ij).intT = 0
                        End If

                    Next

                    ' numMAX counts rows from 1, unlike intCRLTMAX. Each row fills intDnum,
                    ' intHnum and the three intNKJH fields at the same index.
                    Input(gFileNo, Sentaku(ii).numMAX)
                    For ij = 1 To Sentaku(ii).numMAX
                        Input(gFileNo, Sentaku(ii).intDnum(ij))
                        Input(gFileNo, Sentaku(ii).intHnum(ij))
                        Input(gFileNo, Sentaku(ii).intNKJH(ij).intHOPT)
                        Input(gFileNo, Sentaku(ii).intNKJH(ij).intJnum)
                        Input(gFileNo, Sentaku(ii).intNKJH(ij).intKnum)
                    Next
                End If
            Next
            ' After this update, gintSJyugyo covers the records just read.
            gintSJyugyo = gintSJyugyo + dum_aa
            ' 授業を読み込む
            Input(gFileNo, sBak)
            ' JUGYO is read only inside the J branch, so without J neither SJYUGYO nor JUGYO is
            ' read. No section comes after them.
            Input(gFileNo, dum_aa)
            If sBak <> "JUGYO:" Then
                Err.Raise(1099)
            End If

            ' Resized with one spare slot and reinitialised by InitTbJYUGYO.
            ReDim Preserve JUGYO(gintJyugyo + dum_aa + 1)
            InitTbJYUGYO(JUGYO)

            ' Record 0 has 11 fixed fields and a count, followed by that many five-field rows.
            For ii = dum_Jyugyo To dum_Jyugyo + dum_aa
                If ii = dum_Jyugyo Then
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak) : Input(gFileNo, sBak) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a) : Input(gFileNo, intDNum) : Input(gFileNo, intNUM) : Input(gFileNo, intBLK) : Input(gFileNo, sBak)
                    Input(gFileNo, dum_a)
                    For ij = 1 To dum_a
                        Input(gFileNo, intBLK) : Input(gFileNo, intGLen) : Input(gFileNo, intGrp)
                        Input(gFileNo, intGrp2) : Input(gFileNo, Temp1)

                    Next

                Else
                    Input(gFileNo, dum_NUM) : Input(gFileNo, JUGYO(ii).strName) : Input(gFileNo, JUGYO(ii).strName1) : Input(gFileNo, JUGYO(ii).strName2)
                    JUGYO(ii).intNum = dum_NUM + dum_Jyugyo

                    Input(gFileNo, JUGYO(ii).iLock)
                    Input(gFileNo, sBak)
                    JUGYO(ii).iOPT = gintKihon.iNM.Clone

                    ' Single link row CRLT(0). Here the order is class, lesson, room, teacher,
                    ' then the flag.
                    Input(gFileNo, dum_LEN) : Input(gFileNo, dum_NUM) : Input(gFileNo, dum_RNUM)
                    Input(gFileNo, dum_DROOM) : Input(gFileNo, JUGYO(ii).CRLT(0).jFlg)
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        JUGYO(ii).CRLT(0).intC = dum_LEN + dum_Class
                    Else
                        JUGYO(ii).CRLT(0).intC = 0
                    End If
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        JUGYO(ii).CRLT(0).intR = dum_RNUM + dum_Room
                    Else
                        JUGYO(ii).CRLT(0).intR = 0
                    End If
                    If Mid(sReadFLG, 4, 1) = "L" Then
                        JUGYO(ii).CRLT(0).intL = dum_NUM + dum_Lesson
                    Else
                        JUGYO(ii).CRLT(0).intL = 0
                    End If
                    If Mid(sReadFLG, 5, 1) = "T" Then
                        JUGYO(ii).CRLT(0).intT = dum_DROOM + dum_Teach
                    Else
                        JUGYO(ii).CRLT(0).intT = 0
                    End If

                    ' The same 1-based rows as in SJYUGYO.
                    Input(gFileNo, JUGYO(ii).numMAX)
                    For ij = 1 To JUGYO(ii).numMAX
                        Input(gFileNo, JUGYO(ii).intDnum(ij))
                        Input(gFileNo, JUGYO(ii).intHnum(ij))
                        Input(gFileNo, JUGYO(ii).intNKJH(ij).intHOPT)
                        Input(gFileNo, JUGYO(ii).intNKJH(ij).intJnum)
                        Input(gFileNo, JUGYO(ii).intNKJH(ij).intKnum)
                    Next
                End If
            Next
            ' The count moves only after the loop completes.
            gintJyugyo = gintJyugyo + dum_aa
        Else
            ' 捨アグループを飛ばす
        End If

        ' Closed here only on success; the error path closes the file itself.
        FileClose(gFileNo)

        Dim tT As Integer
        Dim iii As Integer


        '---先生情報のリンク
        If gintClass > 0 Then
            ' Runs only when at least one class exists. Each teacher's third attribute is trimmed,
            ' converted to narrow characters with the Japanese locale (1041) and compared with
            ' each class name, so full-width and half-width spellings match. The first matching
            ' class wins: the teacher's intRoom becomes that class index, and the class's strZoku3
            ' gets the teacher's name. Every teacher in memory is checked, not only those just
            ' loaded.
            For tT = 1 To gintTeach '添字０は使っていない。
                For iii = 1 To gintClass
                    If StrConv(Trim(Teach(tT).strZoku3), vbNarrow, 1041) = StrConv(Trim(Class_Renamed(iii).strName), vbNarrow, 1041) Then
                        Teach(tT).intRoom = iii
                        Class_Renamed(iii).strZoku3 = Trim(Teach(tT).strName)
                        Exit For
                    End If
                Next iii
            Next tT
        End If

        Array.ForEach(JUGYO, Sub(x)
                             End Sub)
        ' Called after every table and count has its final value.
        AI2020.AllSJ_PrepareAI()

        ' Each selection array gets an upper bound one above the new count.
        ReDim Preserve gintSELClass(gintClass + 1)
        ReDim Preserve gintSELRoom(gintRoom + 1)
        ReDim Preserve gintSELLesson(gintLesson + 1)
        ReDim Preserve gintSELTeach(gintTeach + 1)

        ' Cleared only at the end, so a nested call made during the load returns 1.
        il = False

        Exit Function
' Every failure after On Error lands here, including the 1098 and 1099 raised for a bad marker.
ERR_funGetIdeFile2:

        ' The caller receives the VB error number, for example 53 for a file that does not exist.
        funGetIdeFile2 = Err.Number

        Select Case Err.Number
            Case 53
                ' For system errors, gstrDESTPATH is reset to gstrDataFileName. The 1098 and 1099
                ' format errors leave it unchanged.
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。保存をやり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。他のディスクを指定して、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 62
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 68, 71
                gstrDESTPATH = gstrDataFileName
                ' Retry resets the result to 0, and Resume runs the failed statement again. Cancel
                ' falls through with the error number kept.
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    funGetIdeFile2 = 0
                    Resume
                End If
            Case 70
                gstrDESTPATH = gstrDataFileName
                If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
                    funGetIdeFile2 = 0
                    Resume
                End If
            Case 75, 76
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Raised when the preamble marker is not 2000.
            Case 1098
                MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 1099
                MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gstrDESTPATH = gstrDataFileName
        End Select

        ' gFileNo is 0 only when the failure came before FreeFile ran.
        If gFileNo <> 0 Then
            FileClose(gFileNo)
        End If
        ' Released on the error path too, so a failed load does not block later loads.
        il = False
    End Function

End Module
