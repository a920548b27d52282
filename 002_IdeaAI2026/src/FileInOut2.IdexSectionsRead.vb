' Loads a Shift_JIS timetable data file into the program's global tables. Its classes, rooms,
' lessons, teachers, SJYUGYO and JUGYO records are appended after the entries already in memory.
' The one function reads every line at once, then walks them with a single running line index
' through fixed sections: a version line and HEAD block, the OPTION settings, then CLASS, ROOM,
' LESSON, TEACH, SJYUGYO and JUGYO, each checked against its tag. The characters of sReadFLG
' switch the header and each section on or off. Skipped sections still advance the index by the
' same line counts, so later sections stay aligned. Ids in later sections are shifted by the table
' sizes from before the load, or zeroed when the table they point into was not loaded.
Imports System.Drawing.Text
Imports System.IO
Imports System.Text
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports IdeaAI2026.Define

Partial Public Module FileInOut2
    ''' <summary>
    ''' FileName is the path to read. sReadFLG is tested one position at a time: 1 "H" header and
    ''' options, 2 "C" classes, 3 "R" rooms, 4 "L" lessons, 5 "T" teachers, 6 "J" both SJYUGYO and
    ''' JUGYO. For example, "HCRLTJ" reads everything. Any other character, or a string too short to
    ''' reach a position, skips that part, because Mid then returns a different letter or "".
    ''' Returns 0 on success, 1 when a load is already running, 55 when the user declines a retry
    ''' after a path or I/O error, and otherwise the Err.Number of the failure.
    ''' </summary>
    Public Function funGetIdexFileSetting(ByRef FileName As String, ByVal sReadFLG As String) As Integer
        Dim j As Integer
        Dim str As String, strGIKOU As String, strCopy As String
        Dim actstr As String = ""
        Dim strArray() As String, strArray2 As String(), strws As String()
        ' OS1 holds a section's record count from its tag line and OS2 walks the target index. OS3
        ' marks a record whose references fell out of range. OS7 and OS8 are inner loop counters.
        Dim OS1 As Integer, OS2 As Integer, OS3 As Integer, OS4 As Integer, OS5 As Integer, OS6 As Integer, OS7 As Integer, OS8 As Integer, OSJ As Integer
        ' jobojiC, jobojiR, jobojiL, jobojiT, jobojiS and jobojiJ keep each table's size before
        ' this load. Each is both the first loop index of its section and the offset added to ids
        ' that point into that table. joboji1 is the last index a section will fill.
        Dim joboji1 As Integer, jobojiC As Integer, jobojiR As Integer, jobojiL As Integer, jobojiT As Integer, jobojiS As Integer, jobojiJ As Integer
        ' ab is reused as a count: in the options area, for the OBI flag, and for the numbers of
        ' lines to step over in skipped records.
        Dim ab As Integer
        Dim strJKML As String
        Dim YY As Define.tbl1416
        ' Static, so it survives between calls; True while a load is in progress.
        Static InFLG As Boolean
        Dim strjFLG2 As New Text.StringBuilder(48)
        Dim tempFormData As Integer

        ' This call comes before the re-entry guard, so it also runs when the call is then turned
        ' away with 1.
        AI2020.LearningClear()      '### 2018a Add    'クラス分けルールデータクリア 

        ' Provisional result for the case where another load is still inside this function.
        funGetIdexFileSetting = 1
        If InFLG = True Then Exit Function
        InFLG = True

        subSetOptReg()
        strCopy = gstrOptReg

        ' The retry branches below jump to TRINO03S, which sits after this line, so each retry
        ' re-reads the file with the result already reset.
        funGetIdexFileSetting = 0
' Retry target. Every error branch that offers Retry comes back here and reads the whole file
' again from the start.
TRINO03S:
        Try
            ' The whole file is read into one string. Byte-order-mark detection is off, so the
            ' bytes are always decoded as Shift_JIS.
            Using sr As New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
                actstr = sr.ReadToEnd()
            End Using
            ' Every double quote is removed before splitting. Quoted fields therefore become plain
            ' text, and a comma inside a quoted field splits that field like any other.
            actstr = Replace(actstr, Chr(34), "")
            ' The text is split on CRLF only; element 0 is the first line. A file with bare LF
            ' line ends gives a single element, so reading element 2 below fails with error 9.
            strArray = actstr.Split(New String() {vbCrLf}, StringSplitOptions.None)
            GC.Collect()
        Catch ex As Exception
            InFLG = False
            ' FileNotFoundException and DirectoryNotFoundException derive from IOException, so
            ' they must be tested before the general IOException branch, or they would get its
            ' retry prompt.
            If TypeOf ex Is IO.FileNotFoundException Then
                ' Err.Number here is the code VB assigns to the caught exception. Most failing
                ' branches also copy gstrDataFileName back into gstrDESTPATH before returning.
                funGetIdexFileSetting = Err.Number
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            ElseIf TypeOf ex Is IO.DirectoryNotFoundException Then
                ' Yes first tries to reconnect a network drive, then rereads. No returns 55 after
                ' an invalid-path message.
                If MessageBox.Show(mdi2020.Instance, "フォルダが見つかりません。" + vbCrLf + "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
                    'ネットワークドライブだったら、再接続を試みる
                    If fileinout.TryNETDrive(FileName) Then
                        GoTo TRINO03S
                    Else
                        InFLG = True
                    End If
                    GoTo TRINO03S
                Else
                    gstrDESTPATH = gstrDataFileName
                    MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    funGetIdexFileSetting = 55
                    Exit Function
                End If
            ElseIf TypeOf ex Is IOException Then
                ' Any other I/O exception shows the system message. Yes rereads the file; No
                ' returns 55.
                If MessageBox.Show(mdi2020.Instance, ex.Message.ToString & vbCrLf + "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
                    InFLG = True
                    GoTo TRINO03S
                Else
                    funGetIdexFileSetting = 55
                    Exit Function
                End If
            ElseIf TypeOf ex Is UnauthorizedAccessException Then
                funGetIdexFileSetting = Err.Number
                gstrDESTPATH = gstrDataFileName
                MessageBox.Show(mdi2020.Instance, ex.Message, "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function

            Else
                funGetIdexFileSetting = Err.Number
                ' Only the listed error codes get their own text. Codes 70, 71 and 68 offer Retry,
                ' which resets the result to 0 and jumps back to TRINO03S.
                Select Case Err.Number
                    Case 61
                        gstrDESTPATH = gstrDataFileName
                        MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 62
                        gstrDESTPATH = gstrDataFileName
                        MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 70
                        gstrDESTPATH = gstrDataFileName
                        If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                            funGetIdexFileSetting = 0
                            InFLG = True
                            GoTo TRINO03S
                        Else
                            Exit Function
                        End If
                    Case 71
                        gstrDESTPATH = gstrDataFileName
                        ' For 71 and 68, Cancel falls through to the Exit Function after the
                        ' Select, so the function returns the error code.
                        If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                            funGetIdexFileSetting = 0
                            InFLG = True
                            GoTo TRINO03S
                        End If
                    Case 68
                        gstrDESTPATH = gstrDataFileName
                        If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                            funGetIdexFileSetting = 0
                            InFLG = True
                            GoTo TRINO03S
                        End If
                    Case Else
                        MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        gstrDESTPATH = gstrDataFileName
                End Select
                Exit Function
            End If 'TypeOf ex Is IO.FileNotFoundException Then
        End Try

        ' Parsing. intHiru is the index into strArray. In the header it points at the next line to
        ' read. From the CLASS tag on, it points at the last line used, and each read starts with
        ' an increment. An index past the end of strArray raises error 9, which the Catch below
        ' reports as a damaged file.
        Try
            Dim intHiru As Integer
            intHiru = 0


            intHiru = intHiru + 1
            intHiru = intHiru + 1
            strArray2 = Split(strArray(intHiru), ",")
            intHiru = intHiru + 1

            ' The marker must compare equal to 2000, or error 1098 is raised and reported as a
            ' damaged or wrongly encoded file. A non-numeric first field fails the conversion
            ' instead and ends in the general error message.
            If strArray2(0) <> 2000 Then Err.Raise(1098)  '2018.5.11 Bug Fix

            If Mid(sReadFLG, 1, 1) = "H" Then

                ' The save date and time are only taken over when the header is being read.
                gSavedDate = CDate(strArray2(3))

                gSavedTime = CDate(strArray2(4))
                '保存日時 gSavedDate　gSavedTime
                '読み込み日時 date time の標準を使う
            End If

            strArray2 = Split(strArray(intHiru), ",")
            intHiru = intHiru + 1

            If strArray2(0) <> "HEAD:" Then
                Err.Raise(1099)
            End If

            If Mid(sReadFLG, 1, 1) = "H" Then
                strArray2 = Split(strArray(intHiru), ",")
                intHiru = intHiru + 1

                gstrGName = strArray2(6)

                For ab = 0 To 5
                    gintGakkoAR(ab + 1) = CInt(strArray2(ab))
                Next

                strArray2 = Split(strArray(intHiru), ",")
                intHiru = intHiru + 1

                gstrJName = strArray2(0)
                gintHiruyasumi = CInt(strArray2(1))

                '################################################################            
                strArray2 = Split(strArray(intHiru), ",")
                intHiru = intHiru + 1

                gintDay = CInt(strArray2(0))
                ' The array grows only when the count exceeds 14. Up to that it is used as it
                ' stands. The number of names on the line, not gintDay, decides how many elements
                ' Array.Copy writes.
                If gintDay > 14 Then ReDim Preserve gstrDay(gintDay)
                Array.Copy(strArray2.Clone(), 1, gstrDay, 1, strArray2.Length - 1) 'Array.Copyの方が早い

                strArray2 = Split(strArray(intHiru), ",")
                intHiru = intHiru + 1

                gintHour = CInt(strArray2(0))
                If gintHour > 16 Then ReDim Preserve gstrHour(gintHour)
                Array.Copy(strArray2.Clone(), 1, gstrHour, 1, strArray2.Length - 1) 'Array.Copyの方が早い

                gintKihon = fstriNMExpand(strArray(intHiru))
                intHiru = intHiru + 1
            Else
                ' Without "H", the same five lines (school, name, days, hours, base table) are
                ' stepped over, so the index matches the "H" path.
                intHiru = intHiru + 5
            End If

            '################################################################            
            strArray2 = Split(strArray(intHiru), ",")  '行コメント
            intHiru = intHiru + 1

            str = strArray2(0)

            strArray2 = Split(strArray(intHiru), ",")  '<<Optiの略号>>
            ' The field count decides the layout. Five or more fields parse field 1 as the on/off
            ' flag. Exactly five give three colon lists and two Nothing, seven or more give five
            ' lists, and exactly six leave CLOPT_DAYS_ONOFF as it was. Fewer than five reset both.
            ' For example, "N,1,1:0,0:1,1:1" gives the flag 1 and the lists {"1","0"}, {"0","1"},
            ' {"1","1"}.
            If Not IsNothing(strArray2) AndAlso strArray2.Length > 0 Then
                GSTRLHRname = strArray2(0)
                If strArray2.Length >= 5 Then
                    ' TryParse stores 0 when field 1 is not a number, so a bad value disables the
                    ' option instead of failing the load.
                    Integer.TryParse(strArray2(1), Gint_OPT_DAYS_ONOFF)
                    If strArray2.Length = 5 Then
                        CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF(strArray2(2).Split(New Char() {":"c}), strArray2(3).Split(New Char() {":"c}), strArray2(4).Split(New Char() {":"c}), Nothing, Nothing)
                    ElseIf strArray2.Length >= 7 Then
                        CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF(strArray2(2).Split(New Char() {":"c}), strArray2(3).Split(New Char() {":"c}), strArray2(4).Split(New Char() {":"c}), strArray2(5).Split(New Char() {":"c}), strArray2(6).Split(New Char() {":"c}))
                    End If
                Else
                    Gint_OPT_DAYS_ONOFF = 0
                    CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF()
                End If
            End If
            ' This steps past the line just parsed. The next increment then steps over the comment
            ' line that follows it.
            intHiru = intHiru + 1

            '---- コメント行 コメントレベル
            intHiru = intHiru + 1

            ' The tag check comes late, so the line parsed above is applied even in a file that is
            ' then rejected here.
            If str <> "OPTION:" Then
                Err.Raise(1099)
            End If

            If Mid(sReadFLG, 1, 1) = "H" Then
                strArray2 = Split(strArray(intHiru), ",")
                intHiru = intHiru + 1

                ' The count line holds the highest column index, so gintOPTKamMAX + 1 lines
                ' follow. Each supplies four integers for one column of gintOPTKam; a count of 2
                ' means three lines.
                gintOPTKamMAX = CInt(strArray2(0))
                For OS7 = 0 To gintOPTKamMAX
                    strws = strArray(intHiru).Split(","c)
                    For OS8 = 0 To 3
                        gintOPTKam(OS8, OS7) = CInt(strws(OS8))
                    Next
                    intHiru = intHiru + 1
                Next

                strws = strArray(intHiru).Split(","c)
                ' The options line needs at least nine fields. A line with more than nine must
                ' carry at least eleven, because fields 9 and 10 are read together. Fields 11 and
                ' 12 are each optional.
                gintSIKO = CInt(strws(0))
                gintABC = CInt(strws(1))
                gintONAJI = CInt(strws(2))
                gintOPTMAX = CInt(strws(3))
                gintOPTREN = CInt(strws(4))
                gintOPTGOZEN = CInt(strws(5))

                gintOPTYOKO = CInt(strws(6))
                gintOPT1JKN = CInt(strws(7))
                gintOPT1JKI = CInt(strws(8))

                If strws.Length > 9 Then
                    gintONAJIJS = CInt(strws(9))
                    gintONAJIJSEN = CInt(strws(10))
                    If strws.Length > 11 Then gintNoTndm = CInt(strws(11))
                    If strws.Length > 12 Then GintNoOverHiruyasumi = CInt(strws(12))
                End If

                ' The line after the options holds ab and gintOPTRENBRK. The index stays on it,
                ' and the increment after the If block moves past it.
                intHiru = intHiru + 1

                strws = strArray(intHiru).Split(","c)
                ' ab comes from field 0 of this line and sets prin.gintOBIFLG below.
                ab = CInt(strws(0))
                gintOPTRENBRK = CInt(strws(1))


                ' Any value above 1 is taken as 100 plus the real value, with the flag set. For
                ' example, 101 gives gintTCLSRen = 1 and gintOPTYOKO = 1. A value of 0 or 1 leaves
                ' gintTCLSRen at 0 and the value unchanged.
                If gintOPTYOKO > 1 Then
                    gintTCLSRen = 1
                    gintOPTYOKO = gintOPTYOKO - 100
                Else
                    gintTCLSRen = 0
                End If
            Else
                ' Without "H", the count is read into ab, then the ab + 1 table lines and the
                ' options line are stepped over. This ends on the same line as the "H" branch as
                ' long as the count matches the table size.
                strArray2 = Split(strArray(intHiru), ",") '<<GapAI OPTION 行数>> <<OPTION の数>>
                intHiru = intHiru + 1
                ab = CInt(strArray2(0))

                For OS7 = 0 To ab
                    intHiru = intHiru + 1
                Next OS7

                intHiru = intHiru + 1
            End If

            '---- コメント行 コメントレベル
            intHiru = intHiru + 1

            '====> 行わず CLASS が続く
            strws = strArray(intHiru).Split(","c)
            ' Only with "H" does ab hold the value from the line after the options; in the other
            ' branch it is the table count and is not used here. A zero keeps the magnitude of
            ' gintOBIFLG but makes it non-positive, so 3 becomes -3. Any other value is stored as
            ' it is.
            If Mid(sReadFLG, 1, 1) = "H" Then
                If ab = 0 Then
                    prin.gintOBIFLG = -Math.Abs(prin.gintOBIFLG)
                Else
                    prin.gintOBIFLG = ab
                End If
            End If
            intHiru = intHiru + 1


            '#################################################################
            strws = strArray(intHiru).Split(","c)
            ' The tag line reads "CLASS:,n", where n is the number of class records in the file.
            str = strws(0)
            OS1 = CInt(strws(1))

            ' joboji1 is the last index the merged table will use, and jobojiC is the old size,
            ' which becomes the offset for class ids.
            joboji1 = gintClass + OS1
            jobojiC = gintClass
            If str <> "CLASS:" Then
                Err.Raise(1099)
            End If

            ' The arrays are grown by the file's count with one spare element and the old entries
            ' kept. FixClass and InitTbINand2 are then run over the whole arrays.
            If Mid(sReadFLG, 2, 1) = "C" Then
                gintClass = gintClass + OS1
                ReDim Preserve Class_Renamed(gintClass + 1)
                FixClass(Class_Renamed)
                ReDim Preserve InClass2020(gintClass + 1)  '2018A
                InitTbINand2(InClass2020)
            End If

            strGIKOU = ""

            ' The loop makes OS1 + 1 passes of five lines each. The first pass (OS2 = jobojiC) is
            ' the file's record 0, which is stepped over, and file record k lands at index jobojiC
            ' + k. For example, with 30 classes in memory and 12 in the file, records go to 31
            ' through 42 and gintClass becomes 42. Without "C", every pass steps over five lines.
            For OS2 = jobojiC To joboji1
                If Mid(sReadFLG, 2, 1) = "C" AndAlso OS2 <> jobojiC Then
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)
                    Class_Renamed(OS2).intNum = OS2
                    ' On the first record line, fields 1 to 3 are the names, field 0 is not used,
                    ' and field 4 is the school flag text.
                    Class_Renamed(OS2).strName = strArray2(1)
                    Class_Renamed(OS2).strName1 = strArray2(2)
                    Class_Renamed(OS2).strName2 = strArray2(3)
                    strGIKOU = strArray2(4)
                    ' A sixth field gives the school number directly. Otherwise the number is
                    ' converted from the flag text in field 4.
                    If strArray2.Length > 5 Then
                        Class_Renamed(OS2).intSchool = CShort(strArray2(5)) '追加 2016.10.4
                    Else
                        If strGIKOU IsNot Nothing Then
                            Class_Renamed(OS2).intSchool = GakkoFLG_to_Int(strGIKOU)
                        End If
                    End If
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)
                    ' The second line holds intRoom, intLEN and the first three attribute strings.
                    Class_Renamed(OS2).intRoom = CInt(strArray2(0))
                    Class_Renamed(OS2).intLEN = CInt(strArray2(1))
                    Class_Renamed(OS2).strZoku1 = strArray2(2)
                    Class_Renamed(OS2).strZoku2 = strArray2(3)
                    Class_Renamed(OS2).strZoku3 = strArray2(4)
                    intHiru = intHiru + 1
                    strArray2 = strArray(intHiru).Split(","c)
                    ' The third line holds the lock value and the colour/print-order string, which
                    ' is expanded into YY.
                    Class_Renamed(OS2).iLock = CInt(strArray2(0))  'strArray2(0) = "許可"

                    Class_Renamed(OS2).strZoku4 = ""

                    YY = fstriNMExpand(strArray2(1))

                    ' Clone gives the record its own copy of gintKihon's table, so later edits to
                    ' it do not reach gintKihon or other records.
                    Class_Renamed(OS2).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
                    ilColorJunCONV(YY, Class_Renamed(OS2).lngColor, Class_Renamed(OS2).intPRTJun)

                    ' This tests the table just cloned, so optMASK follows entry (0,7) of
                    ' gintKihon, not the record's own third line.
                    If Class_Renamed(OS2).iOPT.iNM(0, 7) = 2 Then
                        Class_Renamed(OS2).optMASK = 1
                    Else
                        Class_Renamed(OS2).optMASK = 0
                    End If

                    ' The fourth and fifth lines of a class record are stepped over without being
                    ' read.
                    intHiru = intHiru + 1

                    '---- クラス連番ルールデータ
                    intHiru = intHiru + 1
                Else
                    intHiru = intHiru + 5
                End If
            Next OS2

            '#################################################################
            intHiru = intHiru + 1
            strws = strArray(intHiru).Split(","c)
            OS1 = CInt(strws(1))
            joboji1 = gintRoom + OS1
            jobojiR = gintRoom
            ' The ROOM tag line has the same "ROOM:,n" form and the same five-line records,
            ' indexed from jobojiR + 1.
            If strws(0) <> "ROOM:" Then
                Err.Raise(1099)
            End If

            If Mid(sReadFLG, 3, 1) = "R" Then
                gintRoom = gintRoom + OS1
                ReDim Preserve Room(gintRoom + 1)
                ReDim Preserve InRoom2020(gintRoom + 1)
                FixClass(Room)
                InitTbINand2(InRoom2020)
            End If

            For OS2 = jobojiR To joboji1
                If Mid(sReadFLG, 3, 1) = "R" AndAlso OS2 <> jobojiR Then
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)

                    Room(OS2).intNum = OS2
                    Room(OS2).strName = strArray2(1)
                    Room(OS2).strName1 = strArray2(2)
                    Room(OS2).strName2 = strArray2(3)
                    strGIKOU = strArray2(4)
                    If strArray2.Length > 5 Then
                        Room(OS2).intSchool = CShort(strArray2(5)) '追加 2016.10.4
                    Else
                        If strGIKOU IsNot Nothing Then
                            Room(OS2).intSchool = GakkoFLG_to_Int(strGIKOU)
                        End If
                    End If
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)
                    Room(OS2).intRoom = CInt(strArray2(0))
                    Room(OS2).intLEN = CInt(strArray2(1))
                    Room(OS2).strZoku1 = strArray2(2)
                    Room(OS2).strZoku2 = strArray2(3)
                    Room(OS2).strZoku3 = strArray2(4)
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)
                    Room(OS2).iLock = CInt(strArray2(0))   'strArray2(0) = "許可"
                    Room(OS2).strZoku4 = ""
                    Room(OS2).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))

                    YY = fstriNMExpand(strArray2(1))
                    ilColorJunCONV(YY, Room(OS2).lngColor, Room(OS2).intPRTJun)

                    intHiru = intHiru + 1

                    ' The fourth line is optional data. An empty line leaves the fields as
                    ' initialised. Otherwise field 0 is intSpecialP, and with five or more fields
                    ' the next four are the pairs for school and grade.
                    If strArray(intHiru) <> "" Then
                        strArray2 = strArray(intHiru).Split(","c)
                        If strArray2(0) IsNot Nothing Then
                            Room(OS2).intSpecialP = CInt(strArray2(0))
                            If strArray2.Length > 4 Then
                                Room(OS2).intNoGakkouRenzoku = CInt(strArray2(1))
                                Room(OS2).intNoGakunenRenzoku = CInt(strArray2(2))
                                Room(OS2).intRNoGakkouTime = CInt(strArray2(3))
                                Room(OS2).intRNoGakunenTime = CInt(strArray2(4))
                            End If
                        End If
                    End If
                    intHiru = intHiru + 1

                    ' The intRoom read from the file is replaced. It is set to the index of the
                    ' class with the same name, but only when exactly one class has that name. For
                    ' example, a room named like class 5 alone gets 5; with two classes of that
                    ' name it gets 0. Without "C" it is always 0.
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        OS3 = System.Array.FindIndex(Class_Renamed, Function(p) p.strName = Room(OS2).strName)
                        OS4 = System.Array.FindLastIndex(Class_Renamed, Function(p) p.strName = Room(OS2).strName)
                        ' Equal first and last indexes mean a single match. The > 0 test rules out
                        ' both "not found" (-1) and slot 0.
                        If OS3 = OS4 AndAlso OS3 > 0 Then
                            Room(OS2).intRoom = OS3
                        Else
                            Room(OS2).intRoom = 0
                        End If
                    Else
                        Room(OS2).intRoom = 0
                    End If
                Else
                    intHiru = intHiru + 5
                End If
                '---- クラス連番ルールデータ
            Next OS2

            '#################################################################
            intHiru = intHiru + 1
            strArray2 = strArray(intHiru).Split(","c)
            OS1 = CInt(strArray2(1))
            joboji1 = gintLesson + OS1
            jobojiL = gintLesson

            ' The LESSON tag has the same "LESSON:,n" form. Records are five lines, the fifth not
            ' read.
            If strArray2(0) <> "LESSON:" Then
                Err.Raise(1099)
            End If

            If Mid(sReadFLG, 4, 1) = "L" Then
                gintLesson = gintLesson + OS1
                ReDim Preserve Lesson(gintLesson + 1)
                ReDim Preserve InLesson2020(gintLesson + 1)
                FixLesson(Lesson)
                InitTbINand2(InLesson2020) '2018.5.13 Bug Fix
            End If

            For OS2 = jobojiL To joboji1
                If Mid(sReadFLG, 4, 1) = "L" AndAlso OS2 <> jobojiL Then
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)
                    Lesson(OS2).intNum = OS2
                    Lesson(OS2).strName = strArray2(1)
                    Lesson(OS2).strName1 = strArray2(2)
                    Lesson(OS2).strName2 = strArray2(3)
                    strGIKOU = strArray2(4)
                    If strArray2.Length > 5 Then
                        Lesson(OS2).intSchool = CShort(strArray2(5)) '追加 2016.10.4
                    Else
                        If strGIKOU IsNot Nothing Then
                            Lesson(OS2).intSchool = GakkoFLG_to_Int(strGIKOU)
                        End If
                    End If
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)
                    Lesson(OS2).intRoom = CInt(strArray2(0))
                    Lesson(OS2).intLEN = CInt(strArray2(1))
                    Lesson(OS2).strZoku1 = strArray2(2)
                    Lesson(OS2).strZoku2 = strArray2(3)
                    Lesson(OS2).strZoku3 = strArray2(4)
                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)

                    Lesson(OS2).iLock = CInt(strArray2(0))    'strArray2(0) = "許可"
                    ' The lesson's room id is shifted by the old room count when rooms are loaded,
                    ' so file room 3 with 10 rooms already in memory becomes 13. Without "R" it is
                    ' cleared.
                    If Mid(sReadFLG, 3, 1) = "R" Then
                        Lesson(OS2).intRoom += jobojiR
                    Else
                        Lesson(OS2).intRoom = 0
                    End If

                    ' A room id beyond the merged room count is cleared.
                    If Lesson(OS2).intRoom > gintRoom Then Lesson(OS2).intRoom = 0

                    Lesson(OS2).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))

                    YY = fstriNMExpand(strArray2(1))
                    ilColorJunCONV(YY, Lesson(OS2).lngColor, Lesson(OS2).intPRTJun)

                    ' These cells of the expanded colour line carry lesson flags. Cells (0,7),
                    ' (0,6) and (0,4) store 1 or 2, which become 0 or 1; any other stored value
                    ' ends as 0. A value of 2 in cell (0,5) sets optMASK.
                    Lesson(OS2).intNOCount = YY.iNM(0, 8)  '　2014/08/31
                    Lesson(OS2).int2PDay = YY.iNM(0, 7) - 1   '2015/3/23

                    If Lesson(OS2).int2PDay < 0 Or Lesson(OS2).int2PDay > 1 Then Lesson(OS2).int2PDay = 0

                    Lesson(OS2).int2DayRun = YY.iNM(0, 6) - 1  '　2015/3/23 YY.iNM(0,7)を変更
                    If Lesson(OS2).int2DayRun < 0 Or Lesson(OS2).int2DayRun > 1 Then Lesson(OS2).int2DayRun = 0

                    If YY.iNM(0, 5) = 2 Then
                        Lesson(OS2).optMASK = 1
                    Else
                        Lesson(OS2).optMASK = 0
                    End If

                    Lesson(OS2).int2NoAFTN = YY.iNM(0, 4) - 1 '2016.11.22

                    If Lesson(OS2).int2NoAFTN < 0 Or Lesson(OS2).int2NoAFTN > 1 Then Lesson(OS2).int2NoAFTN = 0  '0, 1 以外の場合は 0に設定


                    intHiru = intHiru + 1

                    strArray2 = strArray(intHiru).Split(","c)

                    ' The fourth line adds optional fields by count. Three or more add intCareAFTN
                    ' and int2PDEach, four or more add intSpecialP, and six or more add
                    ' int2PDState and int2DayOnly2. With four or five fields, the last two are
                    ' derived from int2DayRun and int2PDay instead. For example, with int2PDay =
                    ' 1, int2PDState becomes 2. An empty line fails CInt and ends the load with
                    ' the general error message.
                    If strArray2(0) IsNot Nothing Then
                        Lesson(OS2).int2DayWKEND = CInt(strArray2(0))  '追加 2016.2.10
                        If strArray2.Length > 2 Then
                            Lesson(OS2).intCareAFTN = CInt(strArray2(1))  '追加 2016.5.12
                            Lesson(OS2).int2PDEach = CInt(strArray2(2))   '追加 2016.6.22
                            If strArray2.Length > 3 Then
                                Lesson(OS2).intSpecialP = CType(strArray2(3), Integer)   '追加 2017.12.12
                                If strArray2.Length > 5 Then
                                    Lesson(OS2).int2PDState = CInt(strArray2(4))  '追加 2016.4.8  2017.6.13  Change (5)=>(4)  二連土日へ変更 0 1 2
                                    Lesson(OS2).int2DayOnly2 = CInt(strArray2(5)) '追加 2016.4.8
                                Else  '2017.8.1 追加 5個までしかないファイルは、連続２日の情報を復活させる
                                    If Lesson(OS2).int2DayRun > 0 Then Lesson(OS2).int2DayOnly2 = 1
                                    If Lesson(OS2).int2PDay > 0 Then Lesson(OS2).int2PDState = 2
                                End If
                            End If
                        Else
                            ' With one or two fields, intCareAFTN copies int2NoAFTN as worked out
                            ' above.
                            Lesson(OS2).intCareAFTN = Lesson(OS2).int2NoAFTN
                        End If
                    End If
                    intHiru = intHiru + 1
                Else
                    intHiru = intHiru + 5
                End If
                '---- クラス連番ルールデータ
            Next OS2

            '#################################################################
            intHiru = intHiru + 1
            strArray2 = Split(strArray(intHiru), ",")
            OS1 = CInt(strArray2(1))
            joboji1 = gintTeach + OS1
            jobojiT = gintTeach
            ' The TEACH tag has the same form. Teacher records are five lines, the fifth not read.
            If strArray2(0) <> "TEACH:" Then
                Err.Raise(1099)
            End If

            If Mid(sReadFLG, 5, 1) = "T" Then
                gintTeach = gintTeach + OS1
                ReDim Preserve Teach(gintTeach + 1)
                ReDim Preserve InTeach2020(gintTeach + 1)
                FixTeach(Teach)
                InitTbINand2(InTeach2020)
            End If

            For OS2 = jobojiT To joboji1
                If Mid(sReadFLG, 5, 1) = "T" AndAlso OS2 <> jobojiT Then
                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")
                    Teach(OS2).intNum = OS2
                    Teach(OS2).strName = strArray2(1)
                    Teach(OS2).strName1 = strArray2(2)
                    Teach(OS2).strName2 = strArray2(3)
                    ' As for classes, a sixth field gives the school number directly; otherwise it
                    ' is converted from field 4.
                    If strArray2.Length > 5 Then
                        Teach(OS2).intSchool = CInt(strArray2(5)) '追加 2016.10.4
                    Else
                        If strArray2(4) IsNot Nothing Then
                            Teach(OS2).intSchool = GakkoFLG_to_Int(strArray2(4))
                        End If
                    End If
                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")
                    ' The second teacher line needs at least eleven fields. Fields 7 to 10 hold
                    ' three option values and the sixth attribute string.
                    Teach(OS2).intRoom = CInt(strArray2(0))
                    Teach(OS2).intLEN = CInt(strArray2(1))
                    Teach(OS2).strZoku1 = strArray2(2)
                    Teach(OS2).strZoku2 = strArray2(3)
                    Teach(OS2).strZoku3 = strArray2(4)
                    Teach(OS2).strZoku4 = strArray2(5)
                    Teach(OS2).strZoku5 = strArray2(6)
                    str = strArray2(7)

                    Teach(OS2).opt1JKN = 0
                    Teach(OS2).strZoku6 = ""

                    Teach(OS2).opt1JKN = CInt(strArray2(7))
                    Teach(OS2).optONAJ = CInt(strArray2(8))
                    Teach(OS2).optNJKN = CInt(strArray2(9))
                    Teach(OS2).strZoku6 = strArray2(10)

                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")

                    ' The third line holds optRENZOK, optMAX, optMASK, the lock value and the
                    ' colour string.
                    Teach(OS2).optRENZOK = CInt(strArray2(0))
                    Teach(OS2).optMAX = CInt(strArray2(1))
                    Teach(OS2).optMASK = CInt(strArray2(2))

                    Teach(OS2).iLock = CInt(strArray2(3))   'strArray2(3) = "許可"

                    YY = fstriNMExpand(strArray2(4))


                    Teach(OS2).iOPT.iNM = CType(gintKihon.iNM.Clone(), Integer(,))
                    ' A length of 0 is raised to 1, so every teacher ends with intLEN of at least
                    ' 1.
                    If Teach(OS2).intLEN = 0 Then Teach(OS2).intLEN = 1

                    ' intRoom is the teacher's homeroom class, shifted by the old class count.
                    ' Out-of-range values are cleared, together with the homeroom name when classes
                    ' are loaded. The name
                    ' match after all sections may set it again.
                    If Mid(sReadFLG, 2, 1) = "C" Then
                        Teach(OS2).intRoom += jobojiC   '2017.08.02
                    Else
                        Teach(OS2).intRoom = 0
                    End If

                    If Teach(OS2).intLEN = 0 Then Teach(OS2).intLEN = 1
                    If Teach(OS2).intRoom > gintClass Or Teach(OS2).intRoom <= 0 Then
                        Teach(OS2).intRoom = 0
                        If Mid(sReadFLG, 2, 1) = "C" Then Teach(OS2).strZoku3 = ""
                    End If

                    ilColorJunCONV(YY, Teach(OS2).lngColor, Teach(OS2).intPRTJun)

                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")

                    ' The fourth line needs at least five fields. The ones after that are read
                    ' only when present, as described below.
                    Teach(OS2).optRENs = CShort(strArray2(0))
                    Teach(OS2).optRENBRK = CShort(strArray2(1))
                    Teach(OS2).opt1JKin = CShort(strArray2(2))
                    Teach(OS2).optGOZEN = CShort(strArray2(3))
                    Teach(OS2).optTCLSRen = CShort(strArray2(4))    'FlagClaas連対象クラスを追加
                    ' Each further field is optional and read only when present. With 9 or 10
                    ' fields, the four limit fields keep their current values.
                    If strArray2.Length > 5 Then
                        Teach(OS2).optSameGakunen = CShort(strArray2(5))    '2017.11.18
                        If strArray2.Length > 6 Then
                            Teach(OS2).optSameSchoolREN = CShort(strArray2(6))  '2019.2.18
                            If strArray2.Length > 7 Then
                                Teach(OS2).optNoSameSchoolPDay = CShort(strArray2(7))  '2019.3.7
                                If strArray2.Length > 10 Then
                                    Teach(OS2).optMAXAM = CInt(strArray2(8))    '2021.2.21 教員の最大コマ数　午前
                                    Teach(OS2).optMAXPM = CInt(strArray2(9))    '2021.2.21 教員の最大コマ数　午後 
                                    Teach(OS2).optMAXKousoku = CInt(strArray2(10))  '2021.8.18 教員 速度　0:追い越し 1:追い越し待ち 2:普通 3:各駅停車
                                    If strArray2.Length > 11 Then Teach(OS2).optMAXKousokuHiruyasumi = CInt(strArray2(11))  '2024.11.11 教員 速度　0:追い越し 1:追い越し待ち 2:普通 3:各駅停車
                                End If
                            End If
                        End If
                    End If
                    intHiru = intHiru + 1
                Else
                    intHiru = intHiru + 5
                End If
            Next OS2

            '================================================================            ライン変更
            intHiru = intHiru + 1
            strArray2 = Split(strArray(intHiru), ",")

            OS1 = CInt(strArray2(1))
            joboji1 = gintSJyugyo + OS1
            jobojiS = gintSJyugyo
            ' The SJYUGYO tag has the same form. Its records have a variable number of lines.
            If strArray2(0) <> "SJYUGYO:" Then
                Err.Raise(1099)
            End If

            ' Only Sentaku is grown here; the "J" flag controls both this section and JUGYO.
            If Mid(sReadFLG, 6, 1) = "J" Then
                gintSJyugyo += OS1
                ReDim Preserve Sentaku(gintSJyugyo + 1)
                InitTbGOUDO(Sentaku)
            End If

            ' A record is laid out as: names line; lock/colour line; a CRLTMAX line; three lines
            ' for each entry from 0 to CRLTMAX; a counts line; two lines stepped over; then numMAX
            ' slot lines. The skip branch walks exactly the same layout.
            For OS2 = jobojiS To joboji1
                If Mid(sReadFLG, 6, 1) = "J" AndAlso OS2 <> jobojiS Then

                    '----2019.2.24
                    OS3 = 0
                    '----2019.2.24

                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")
                    Sentaku(OS2).intNum = OS2
                    Sentaku(OS2).strName = strArray2(1)
                    Sentaku(OS2).strName1 = strArray2(2)
                    Sentaku(OS2).strName2 = strArray2(3)

                    ' A blank short name falls back to the full name.
                    If Trim(Sentaku(OS2).strName1) = "" Then Sentaku(OS2).strName1 = Sentaku(OS2).strName
                    If Trim(Sentaku(OS2).strName2) = "" Then Sentaku(OS2).strName2 = Sentaku(OS2).strName

                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")

                    Sentaku(OS2).iLock = CInt(strArray2(0))   'strArray2(0) = "許可"

                    ' Here iOPT itself is the cloned base table. The colour expanded from this
                    ' line is applied only after the slots, at the end of the record.
                    Sentaku(OS2).iOPT = CType(gintKihon.iNM.Clone(), Integer(,))
                    YY = fstriNMExpand(strArray2(1))

                    intHiru = intHiru + 1

                    ' A single integer line. Entries run from 0 to CRLTMAX, so 2 means three
                    ' entries of three lines each.
                    Sentaku(OS2).intCRLTMAX = CInt(strArray(intHiru))

                    For OS7 = 0 To Sentaku(OS2).intCRLTMAX
                        ' JName(0) is cleared on every pass, and names are read only for entries
                        ' above 0. Whenever this loop runs, JName(0) is therefore empty
                        ' afterwards, and the default-name block below supplies it.
                        Sentaku(OS2).JName(0) = ""
                        strjFLG2 = New Text.StringBuilder("                 ")

                        intHiru = intHiru + 1
                        strArray2 = Split(strArray(intHiru), ",")

                        Sentaku(OS2).CRLT(OS7).intC = CInt(strArray2(0))
                        Sentaku(OS2).CRLT(OS7).intL = CInt(strArray2(1))
                        Sentaku(OS2).CRLT(OS7).intR = CInt(strArray2(2))
                        Sentaku(OS2).CRLT(OS7).intT = CInt(strArray2(3))
                        Sentaku(OS2).CRLT(OS7).intG = CInt(strArray2(4))

                        ' Each id is shifted by its table's old size when that table is loaded,
                        ' and zeroed otherwise.
                        If Mid(sReadFLG, 2, 1) = "C" Then Sentaku(OS2).CRLT(OS7).intC += jobojiC Else Sentaku(OS2).CRLT(OS7).intC = 0
                        If Mid(sReadFLG, 3, 1) = "R" Then Sentaku(OS2).CRLT(OS7).intR += jobojiR Else Sentaku(OS2).CRLT(OS7).intR = 0
                        If Mid(sReadFLG, 4, 1) = "L" Then Sentaku(OS2).CRLT(OS7).intL += jobojiL Else Sentaku(OS2).CRLT(OS7).intL = 0
                        If Mid(sReadFLG, 5, 1) = "T" Then Sentaku(OS2).CRLT(OS7).intT += jobojiT Else Sentaku(OS2).CRLT(OS7).intT = 0

                        intHiru = intHiru + 1
                        strArray2 = Split(strArray(intHiru), ",")

                        ' jFlg always ends at exactly 33 characters. "110" becomes "110" followed
                        ' by 30 spaces, with null characters turned into spaces. A longer field is
                        ' cut to its first 33 characters by the ReDim Preserve below.
                        Sentaku(OS2).CRLT(OS7).jFlg = strArray2(0).PadRight(33).Replace(vbNullChar, " ").ToCharArray()

                        If Sentaku(OS2).CRLT(OS7).jFlg Is Nothing Then
                            ReDim Sentaku(OS2).CRLT(OS7).jFlg(32)
                        ElseIf Not Sentaku(OS2).CRLT(OS7).jFlg.Length = 33 Then
                            ReDim Preserve Sentaku(OS2).CRLT(OS7).jFlg(32)
                        End If

                        intHiru = intHiru + 1
                        strArray2 = Split(strArray(intHiru), ",")

                        ' Entry 0 is neither range-checked nor given names from its third line.
                        If OS7 > 0 Then
                            ' An id outside 1 to the merged count is cleared and marks the record
                            ' in OS3. A room or teacher miss marks it only when gSPFlg2 or gSPFlg,
                            ' respectively, is not positive.
                            If (Sentaku(OS2).CRLT(OS7).intC > gintClass Or Sentaku(OS2).CRLT(OS7).intC <= 0) Then
                                Sentaku(OS2).CRLT(OS7).intC = 0
                                OS3 = 1
                            End If
                            If (Sentaku(OS2).CRLT(OS7).intR > gintRoom Or Sentaku(OS2).CRLT(OS7).intR <= 0) Then
                                Sentaku(OS2).CRLT(OS7).intR = 0
                                If Not gSPFlg2 > 0 Then OS3 = 1 '決定　　中止
                            End If
                            If (Sentaku(OS2).CRLT(OS7).intL > gintLesson Or Sentaku(OS2).CRLT(OS7).intL <= 0) Then
                                Sentaku(OS2).CRLT(OS7).intL = 0
                                OS3 = 1
                            End If
                            If (Sentaku(OS2).CRLT(OS7).intT > gintTeach Or Sentaku(OS2).CRLT(OS7).intT <= 0) Then
                                Sentaku(OS2).CRLT(OS7).intT = 0
                                If Not gSPFlg > 0 Then OS3 = 1 '決定　　中止
                            End If

                            ' A line of exactly three fields gives the three names, with blank
                            ' short forms falling back to JName. Any other line is trimmed whole
                            ' and put through fstrCRcut into all three, so commas on such a line
                            ' stay in the names.
                            If Not strArray2 Is Nothing AndAlso strArray2.Length = 3 Then
                                Sentaku(OS2).JName(OS7) = strArray2(0)
                                Sentaku(OS2).JName1(OS7) = strArray2(1)
                                If Trim(Sentaku(OS2).JName1(OS7)) = "" Then Sentaku(OS2).JName1(OS7) = Sentaku(OS2).JName(OS7)   '2021.10.16
                                Sentaku(OS2).JName2(OS7) = strArray2(2)
                                If Trim(Sentaku(OS2).JName2(OS7)) = "" Then Sentaku(OS2).JName2(OS7) = Sentaku(OS2).JName(OS7)   '2021.10.16
                            Else
                                strjFLG2 = New Text.StringBuilder(strArray(intHiru))
                                Sentaku(OS2).JName(OS7) = fileinout.fstrCRcut(Trim(strjFLG2.ToString), 0)
                                Sentaku(OS2).JName1(OS7) = fileinout.fstrCRcut(Trim(strjFLG2.ToString), 0)
                                Sentaku(OS2).JName2(OS7) = fileinout.fstrCRcut(Trim(strjFLG2.ToString), 0)
                            End If
                        End If
                    Next

                    '同学年同時展開用項目
                    If Trim(Sentaku(OS2).JName(0)) = "" Then
                        '会議　「○○科会」、「○○年会」、「○○部会」、「○○委員会」などは名前を後置きする。
                        If Right("  " + Trim(Sentaku(OS2).strName), 2) = "会議" Or Right("  " + Trim(Sentaku(OS2).strName), 2) = "科会" Or Right("  " + Trim(Sentaku(OS2).strName), 2) = "年会" Or Right("  " + Trim(Sentaku(OS2).strName), 2) = "部会" Or Right("  　" + Trim(Sentaku(OS2).strName), 3) = "委員会" Then
                            ' The first matching rule gives the default name. A name ending in 会議,
                            ' 科会, 年会, 部会 or 委員会 gives 会議, and one ending in 実習 gives 実習. A name
                            ' starting with 総合 gives 総合, and anything else gives 同時展開. For
                            ' example, 英語科会 becomes 会議. The suffix test comes first, so 総合実習
                            ' becomes 実習.
                            Sentaku(OS2).JName(0) = "会議"
                            Sentaku(OS2).JName1(0) = "会議"
                            Sentaku(OS2).JName2(0) = "会議"
                            '実習 「○○の番組実習」などは名前を後置きする。「ビデオ実習」なども可能
                        ElseIf Right("  " + Trim(Sentaku(OS2).strName), 2) = "実習" Then
                            Sentaku(OS2).JName(0) = "実習"
                            Sentaku(OS2).JName1(0) = "実習"
                            Sentaku(OS2).JName2(0) = "実習"
                            '総合　「○○総合」、「総合○○」などは名前を後置きする。
                        ElseIf Left(Trim(Sentaku(OS2).strName) + "  ", 2) = "総合" Then
                            Sentaku(OS2).JName(0) = "総合"
                            Sentaku(OS2).JName1(0) = "総合"
                            Sentaku(OS2).JName2(0) = "総合"
                        Else '同時展開
                            Sentaku(OS2).JName(0) = "同時展開"
                            Sentaku(OS2).JName1(0) = "同時展開"
                            Sentaku(OS2).JName2(0) = "同時展開"
                        End If
                    End If ' Trim(Sentaku(Ｏｓ２).JNAME(0)) = "" Then

                    intHiru = intHiru + 1
                    strws = strArray(intHiru).Split(","c)

                    ' The counts line gives the number of slot lines, intGroupMax, and a group
                    ' flag that is True for any positive value.
                    Sentaku(OS2).numMAX = CInt(strws(0))
                    Sentaku(OS2).intGroupMax = CInt(strws(1))
                    Sentaku(OS2).bolGroupEnabled = (CInt(strws(2)) > 0)

                    ' The two lines between the counts and the slots are not read.
                    intHiru = intHiru + 1
                    intHiru = intHiru + 1

                    ' The slot lines are 1-based, one per slot, with five short integers each.
                    For OS7 = 1 To Sentaku(OS2).numMAX
                        intHiru = intHiru + 1
                        strws = strArray(intHiru).Split(","c)
                        Sentaku(OS2).intDnum(OS7) = CShort(strws(0))
                        Sentaku(OS2).intHnum(OS7) = CShort(strws(1))
                        Sentaku(OS2).intNKJH(OS7).intHOPT = CShort(strws(2))
                        Sentaku(OS2).intNKJH(OS7).intJnum = CShort(strws(3))
                        Sentaku(OS2).intNKJH(OS7).intKnum = CShort(strws(4))

                        ' A record marked in OS3 keeps its slots but loses their intDnum and
                        ' intHnum values.
                        If OS3 > 0 Then
                            Sentaku(OS2).intDnum(OS7) = 0
                            Sentaku(OS2).intHnum(OS7) = 0
                        End If

                        '2018.11.28
                        If Sentaku(OS2).intNKJH(OS7).intKnum > OS7 Then '2018.11.28
                            ' intKnum may not exceed the slot number, so both values are moved
                            ' down by the same amount. For example, at slot 2, intJnum 4 and
                            ' intKnum 3 become 3 and 2. If the shift leaves either value not
                            ' positive, both are set to the slot number: at slot 1, intJnum 1 and
                            ' intKnum 3 would give -1, so both become 1.
                            Sentaku(OS2).intNKJH(OS7).intJnum = CShort(OS7 + Sentaku(OS2).intNKJH(OS7).intJnum - Sentaku(OS2).intNKJH(OS7).intKnum)
                            Sentaku(OS2).intNKJH(OS7).intKnum = CShort(OS7)
                            If Not (Sentaku(OS2).intNKJH(OS7).intJnum > 0 And Sentaku(OS2).intNKJH(OS7).intKnum > 0) Then
                                Sentaku(OS2).intNKJH(OS7).intJnum = CShort(OS7)
                                Sentaku(OS2).intNKJH(OS7).intKnum = CShort(OS7)
                            End If
                        End If
                    Next OS7
                    ' The colour and print order come from the record's own expanded line, passed
                    ' to ilColorJunCONV2 as the array.
                    ilColorJunCONV2(YY.iNM, Sentaku(OS2).lngColor, Sentaku(OS2).intPRTJun)
                Else
                    ' The skip branch lands on the CRLTMAX line, steps three lines per entry, then
                    ' reads the slot count from the counts line and steps over two more lines plus
                    ' one per slot.
                    intHiru = intHiru + 3
                    For OS7 = 0 To CInt(strArray(intHiru))
                        intHiru = intHiru + 3
                    Next
                    intHiru = intHiru + 1
                    ab = CInt(strArray(intHiru).Split(","c)(0))
                    intHiru = intHiru + 2
                    For OS7 = 1 To ab
                        intHiru = intHiru + 1
                    Next
                End If
            Next OS2

            '================================================================            受持ち
            intHiru = intHiru + 1
            strArray2 = Split(strArray(intHiru), ",")
            OS1 = CInt(strArray2(1))
            joboji1 = gintJyugyo + OS1
            jobojiJ = gintJyugyo
            ' The JUGYO tag has the same form. Its records have a variable length.
            If strArray2(0) <> "JUGYO:" Then
                Err.Raise(1099)
            End If

            ' The same sixth flag character as for SJYUGYO decides whether JUGYO is grown and
            ' filled.
            If Mid(sReadFLG, 6, 1) = "J" Then
                gintJyugyo = gintJyugyo + OS1
                ReDim Preserve JUGYO(gintJyugyo + 1)
                InitTbJYUGYO(JUGYO)
            End If

            ' A record is laid out as: names line; lock line; one line with the C, L, R and T ids
            ' and jFlg in field 4; a numMAX line; two lines stepped over; then numMAX slot lines.
            For OS2 = jobojiJ To joboji1
                If Mid(sReadFLG, 6, 1) = "J" AndAlso OS2 <> jobojiJ Then
                    OS3 = 0
                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")
                    JUGYO(OS2).intNum = OS2
                    JUGYO(OS2).strName = strArray2(1)
                    JUGYO(OS2).strName1 = strArray2(2)
                    JUGYO(OS2).strName2 = strArray2(3)

                    intHiru = intHiru + 1

                    strArray2 = Split(strArray(intHiru), ",")

                    JUGYO(OS2).iLock = CInt(strArray2(0))  'strArray2(0) = "許可"
                    JUGYO(OS2).iOPT = CType(gintKihon.iNM.Clone(), Integer(,))

                    intHiru = intHiru + 1
                    strArray2 = Split(strArray(intHiru), ",")

                    ' Unlike SJYUGYO, the single entry here is number 0, and it is shifted and
                    ' range-checked like the other entries there.
                    JUGYO(OS2).CRLT(0).intC = CInt(strArray2(0))
                    JUGYO(OS2).CRLT(0).intL = CInt(strArray2(1))
                    JUGYO(OS2).CRLT(0).intR = CInt(strArray2(2))
                    JUGYO(OS2).CRLT(0).intT = CInt(strArray2(3))

                    JUGYO(OS2).CRLT(0).jFlg = strArray2(4).PadRight(33).Replace(vbNullChar, " ").ToCharArray()
                    If Not JUGYO(OS2).CRLT(0).jFlg.Length = 33 Then
                        ReDim Preserve JUGYO(OS2).CRLT(0).jFlg(32)
                    End If
                    ' The names are passed through fstrCRcut after reading, and the result
                    ' replaces what was stored.
                    JUGYO(OS2).strName = fileinout.fstrCRcut(JUGYO(OS2).strName, 0)
                    JUGYO(OS2).strName1 = fileinout.fstrCRcut(JUGYO(OS2).strName1, 0)
                    JUGYO(OS2).strName2 = fileinout.fstrCRcut(JUGYO(OS2).strName2, 0)

                    If Mid(sReadFLG, 2, 1) = "C" Then
                        JUGYO(OS2).CRLT(0).intC += jobojiC '2017.11.12
                    Else
                        JUGYO(OS2).CRLT(0).intC = 0
                    End If

                    If Mid(sReadFLG, 3, 1) = "R" Then
                        JUGYO(OS2).CRLT(0).intR += jobojiR '2017.11.12
                    Else
                        JUGYO(OS2).CRLT(0).intR = 0
                    End If


                    If Mid(sReadFLG, 4, 1) = "L" Then
                        JUGYO(OS2).CRLT(0).intL += jobojiL '2017.11.12
                    Else
                        JUGYO(OS2).CRLT(0).intL = 0
                    End If

                    If Mid(sReadFLG, 5, 1) = "T" Then
                        JUGYO(OS2).CRLT(0).intT += jobojiT '2017.11.12
                    Else
                        JUGYO(OS2).CRLT(0).intT = 0
                    End If

                    ' The same range rule as in SJYUGYO: class and lesson misses always mark the
                    ' record, while room and teacher misses mark it only when their gSPFlg value
                    ' is not positive.
                    If (JUGYO(OS2).CRLT(0).intC > gintClass Or JUGYO(OS2).CRLT(0).intC <= 0) Then
                        JUGYO(OS2).CRLT(0).intC = 0
                        OS3 = 1
                    End If
                    If (JUGYO(OS2).CRLT(0).intR > gintRoom Or JUGYO(OS2).CRLT(0).intR <= 0) Then
                        JUGYO(OS2).CRLT(0).intR = 0
                        If Not gSPFlg2 > 0 Then OS3 = 1 '決定　　中止
                    End If
                    If (JUGYO(OS2).CRLT(0).intL > gintLesson Or JUGYO(OS2).CRLT(0).intL <= 0) Then
                        JUGYO(OS2).CRLT(0).intL = 0
                        OS3 = 1
                    End If
                    If (JUGYO(OS2).CRLT(0).intT > gintTeach Or JUGYO(OS2).CRLT(0).intT <= 0) Then
                        JUGYO(OS2).CRLT(0).intT = 0
                        If Not gSPFlg > 0 Then OS3 = 1 '決定　　中止
                    End If

                    intHiru = intHiru + 1
                    ' The slot count is a plain integer line.
                    JUGYO(OS2).numMAX = CInt(strArray(intHiru))
                    intHiru = intHiru + 1
                    intHiru = intHiru + 1

                    For OS7 = 1 To JUGYO(OS2).numMAX
                        intHiru = intHiru + 1
                        strws = strArray(intHiru).Split(","c)
                        JUGYO(OS2).intDnum(OS7) = CShort(strws(0))
                        JUGYO(OS2).intHnum(OS7) = CShort(strws(1))
                        JUGYO(OS2).intNKJH(OS7).intHOPT = CShort(strws(2))
                        JUGYO(OS2).intNKJH(OS7).intJnum = CShort(strws(3))
                        JUGYO(OS2).intNKJH(OS7).intKnum = CShort(strws(4))
                        ' Negative values are raised to 0 before the OS3 rule clears them
                        ' outright.
                        If JUGYO(OS2).intDnum(OS7) < 0 Then JUGYO(OS2).intDnum(OS7) = 0
                        If JUGYO(OS2).intHnum(OS7) < 0 Then JUGYO(OS2).intHnum(OS7) = 0
                        If OS3 > 0 Then
                            JUGYO(OS2).intDnum(OS7) = 0
                            JUGYO(OS2).intHnum(OS7) = 0
                        End If
                        ' This is the same intKnum and intJnum normalisation as in SJYUGYO.
                        If JUGYO(OS2).intNKJH(OS7).intKnum > OS7 Then
                            JUGYO(OS2).intNKJH(OS7).intJnum = CShort(OS7 + JUGYO(OS2).intNKJH(OS7).intJnum - JUGYO(OS2).intNKJH(OS7).intKnum)
                            JUGYO(OS2).intNKJH(OS7).intKnum = CShort(OS7)
                            If Not (JUGYO(OS2).intNKJH(OS7).intJnum > 0 And JUGYO(OS2).intNKJH(OS7).intKnum > 0) Then
                                JUGYO(OS2).intNKJH(OS7).intJnum = CShort(OS7)
                                JUGYO(OS2).intNKJH(OS7).intKnum = CShort(OS7)
                            End If
                        End If
                    Next OS7
                Else
                    ' The skip branch lands on the numMAX line, then steps over two lines plus one
                    ' per slot.
                    intHiru = intHiru + 4
                    ab = CInt(strArray(intHiru).Split(","c)(0))
                    intHiru = intHiru + 2
                    For OS7 = 1 To ab
                        intHiru = intHiru + 1
                    Next OS7
                End If
            Next OS2

            '================================================================            指定の記憶
            intHiru = intHiru + 1
            strws = strArray(intHiru).Split(","c)
            ' These run only after every section has been merged, so they see the final counts.
            ' The four selection arrays grow to count + 1 with their old contents kept.
            sJSSETALL(False)
            AllSJ_PrepareAI()
            ReDim Preserve gintSELClass(gintClass + 1)
            ReDim Preserve gintSELRoom(gintRoom + 1)
            ReDim Preserve gintSELLesson(gintLesson + 1)
            ReDim Preserve gintSELTeach(gintTeach + 1)
            InitDayAndHour()

            ' Each teacher's third attribute is matched against the class names, and the first
            ' equal class wins. The match sets the teacher's intRoom and writes the teacher's name
            ' into that class's third attribute. It covers every teacher, those already in memory
            ' too. When several teachers name the same class, the last one processed is the one
            ' left in the class.
            If gintClass > 0 And gintTeach > 0 Then
                For OS2 = 1 To gintTeach
                    For j = 1 To gintClass
                        ' Both sides are trimmed and converted to narrow characters, so full-width
                        ' digits and letters compare equal to half-width ones; １年１組 matches 1年1組.
                        If StrConv(Trim(Teach(OS2).strZoku3), vbNarrow, &H411) = StrConv(Trim(Class_Renamed(j).strName), vbNarrow, &H411) Then
                            Teach(OS2).intRoom = j
                            Class_Renamed(j).strZoku3 = Trim(Teach(OS2).strName)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' The default path is taken from the saved settings, falling back to the application
            ' path plus the backup file name. The comparison is an exact string match, so another
            ' spelling of the same path does not show the warning.
            If FileName = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") + "自動バックアップ.ide") Then
                MessageBox.Show(mdi2020.Instance, "バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The guard is cleared on success so the next load can run.
            InFLG = False
            GC.Collect()
        Catch ex As Exception
            InFLG = False
            ' The result is the Err.Number of the failure. Error 9 (an index past the end, as from
            ' a short file or line) and error 1098 both report a damaged or wrongly encoded file.
            ' Error 1099, a wrong section tag, reports a file not made by this program. Anything
            ' else gets the general message and resets gstrDESTPATH.
            funGetIdexFileSetting = Err.Number
            Select Case Err.Number
                Case 9
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 1098
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case 1099
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gstrDESTPATH = gstrDataFileName
            End Select
        End Try

        ' Every path that reaches the end of the function clears the guard here.
        InFLG = False
    End Function

End Module
