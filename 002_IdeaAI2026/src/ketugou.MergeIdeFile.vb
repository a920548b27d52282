' Merges a saved timetable text file into the timetable tables already in memory. The file is read
' whole as Shift-JIS, stripped of double quotes and cut into CRLF lines. A single running line
' index then walks header, option and record blocks in sequence. Each record is parsed into a
' staging array (MClass, MRoom, MLesson, MTeach, MSentaku, MJUGYO), matched by name against its
' global table or appended to it, and its staging intNum is overwritten with the merged index so
' later sections can translate their member numbers. Log text is built up in one string and pushed
' to the fmLOG window at section ends, and a static busy flag stops a second call from starting
' while one is running.
Imports System.IO

Partial Module ketugou
    ''' <summary>
    ''' Merges the file into the loaded tables in this order: classes, rooms, subjects,
    ''' teachers, Sentaku records, then JUGYO records. Each step is logged to fmLOG. Rooms must
    ''' come before subjects because subject room numbers are translated through MRoom. Returns
    ''' 1 when a load is already running, 55 when a folder, I/O or access error is not retried, the
    ''' VB error number when the contents cannot be merged, and 0 in every other case.
    ''' </summary>
    Public Function funMergeIdeFile(FileName As String) As Short
        '------------------------------------------------------------
        '  流れ　
        '　　(1)  IDEファイル読み込み
        '　　(2)  配列に格納して出力
        '------------------------------------------------------------
        ' 引数 FileName：IDEファイル名
        Dim e As Short = 1 '//エラー数

        ' XClass is the record index in every section loop below, not just the class section. k
        ' and j also serve as match-scan counters and later hold teacher and subject numbers for
        ' the clash checks, so their values do not carry between uses.
        Dim i As Integer, j As Short, k As Short, XClass As Integer, XLesson As Integer, XTeach As Integer, XRoom As Integer
        Dim xSentaku As Short, xJup As Short

        ' sCN holds the merged index chosen for a class or room record; subjects and teachers use
        ' cc for the same purpose.
        Dim jj As Integer, sCN As Short

        Dim ss As Integer, st As Integer
        Dim str1 As String, str2 As String
        Dim mojiretu As String = ""
        Dim 未使用 As String
        Dim BUF_STR() As String
        Dim BUF_HEAD() As String, BUF_DAT() As String

        Dim work1, work2, work3, work4 As String
        Dim X, Y, LL, WW As Integer
        Dim strClass, strTeach, strRoom, strSYugyo As String
        Dim intClass, intTeach, intRoom, intSYugyo As Short
        Dim ii, xx As Short
        Dim cc, dd, yy As Short
        Dim tt As Integer
        ' yoyaku is reset for each Sentaku or JUGYO record and set to 1 when a member's class or
        ' subject number falls outside the file's range; every period of that record is then given
        ' day and hour 0, so it is merged unplaced.
        Dim yoyaku As Short, Syusi As Integer

        ' iline is the cursor into BUF_STR. Each section advances it by set counts (header row,
        ' three skipped rows, three rows per master record, variable rows per Sentaku and JUGYO
        ' record), so a wrong count anywhere shifts every later section onto the wrong lines.
        Dim iline As Integer
        Dim strWork As String

        Dim intDAY, intHR As Short
        ' Static, so the flag survives between calls; it is set while a merge runs and cleared
        ' again on the return paths below, which makes a reentrant call return 1 at once.
        Static iu As Boolean
        ' Reset per call; set to 1 below only where both gintOPTMdbl and gintOPTDbl are 1 and a
        ' clashing placed period is turned back into an unplaced one.
        NOKORIMsgFlg = 0
        e = 1
        If iu = True Then Return e 'ファイルを読み込み中であれば抜ける

        iu = True
        e = 0
        ' Retry loop for the file read: the Continue Do branches reopen the file after the user
        ' asks to retry, and Exit Do leaves once the whole text is split into lines.
        Do
            Try
                Using srFl As StreamReader =
                     New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
                    mojiretu = srFl.ReadToEnd()
                End Using
                ' Every double quote is dropped before splitting, so a quoted field ends up as
                ' bare text and any comma it contained acts as a field separator later.
                mojiretu = Replace(mojiretu, """", "")
                '1行ずつ,Vbcrlfで、デリメタ
                BUF_STR = mojiretu.Split(New String() {ControlChars.CrLf}, StringSplitOptions.None)
                GC.Collect() 'にしないとVistaや7ではOut of Memoryエラー
            Catch ex As Exception

                ' The busy flag is cleared first so that every branch leaving through goee1
                ' returns with it off; the retry branches set it back before looping.
                iu = False
                ' FileNotFoundException and DirectoryNotFoundException both derive from
                ' IOException, so they must be tested before the IOException branch or they would
                ' get its retry prompt instead. A missing file leaves e at 0, so the caller sees
                ' 0.
                If TypeOf ex Is FileNotFoundException Then
                    gstrDESTPATH = gstrDataFileName  'データファイルを表示
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。",
                       "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Err.Clear()
                    GoTo goee1
                ElseIf TypeOf ex Is DirectoryNotFoundException Then
                    ' Yes rereads the file; No shows a second message and returns 55.
                    If MessageBox.Show(mdi2020.Instance, "フォルダが見つかりません。" & vbCrLf & "再試行しますか？",
                       "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) _
                       = System.Windows.Forms.DialogResult.Yes Then iu = True : Continue Do

                    gstrDESTPATH = gstrDataFileName  'データファイルを表示
                    MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。",
                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Err.Clear()
                    e = 55
                    GoTo goee1
                ElseIf TypeOf (ex) Is IOException Then
                    ' Any other IOException offers a retry with the system message; declining
                    ' returns 55.
                    If MessageBox.Show(mdi2020.Instance, ex.Message.ToString & vbCrLf & "再試行しますか？", "ファイルアクセスエラー",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then iu = True : Continue Do

                    e = 55
                    GoTo goee1
                ElseIf TypeOf (ex) Is UnauthorizedAccessException Then
                    '//続行②
                    gstrDESTPATH = gstrDataFileName  'データファイルを表示
                    ' Access denied gives no retry and returns 55.
                    MessageBox.Show(mdi2020.Instance, ex.Message.ToString,
                        "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e = 55
                    GoTo goee1
                Else
                    ' Inside a Catch block Err.Number reflects the caught exception, so the
                    ' classic VB error numbers are switched on here. Apart from the retry prompts,
                    ' each case leaves e at 0 and returns through goee1.
                    Select Case Err.Number
                        ' Cases 61 and 62 only report and then fall through to the shared exit
                        ' after the Select.
                        Case 61    '("ディスクの空き容量が不足しています")
                            '//IOException
                            gstrDESTPATH = gstrDataFileName  'データファイルを表示
                            MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。",
                             "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Err.Clear()

                        Case 62    '("時間割データが壊れています")
                            '//InvalidCastException
                            gstrDESTPATH = gstrDataFileName  'データファイルを表示
                            MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。",
                             "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Err.Clear()
                        ' Retry resets e and the busy flag and rereads the file; Cancel leaves
                        ' with e still 0.
                        Case 70    '("共有違反です")
                            '//IOException
                            gstrDESTPATH = gstrDataFileName  'データファイルを表示
                            If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。",
                             "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                                e = 0
                                Err.Clear()
                                iu = True
                                Continue Do
                            Else
                                Err.Clear()
                                GoTo goee1
                            End If
                        ' Same retry prompt as case 70; on Cancel control drops out of the Select
                        ' to the shared exit.
                        Case 68, 71    '//IOException
                            gstrDESTPATH = gstrDataFileName  'データファイルを表示
                            If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。",
                             "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                                e = 0
                                Err.Clear()
                                iu = True
                                Continue Do
                            Else
                                Err.Clear()
                            End If

                        ' Any other error number reports a generic read failure and also returns
                        ' 0.
                        Case Else
                            MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。",
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            gstrDESTPATH = gstrDataFileName  'データファイルを表示
                            Err.Clear()
                    End Select
                    GoTo goee1
                End If
            End Try
            ' Reached only when the read and split succeed.
            Exit Do
        Loop

        e = 0
        ' Runs only after the text is in BUF_STR, so a failed read never reaches it.
        subInitTBLM()
        ' Any exception from here on, including the Err.Raise label checks, jumps to goee0.
        ' The busy flag is cleared, a message is shown and the VB error number is returned.
        ' Entries already appended to the global tables before the failure stay in them.
        Try
            ' The log window is shown and its layout suspended while the long text is rebuilt;
            ' DoEvents lets it paint the opening message before parsing begins.
            fmLOG.Instance.Show()
            fmLOG.Instance.Text1.Text = "結合処理：" & vbCrLf & FileName & "を結合処理します" & vbCrLf
            'LOGスクロールしない対応
            fmLOG.Instance.SuspendLayout()
            System.Windows.Forms.Application.DoEvents()
            ' KAKO_TXT accumulates the whole log and is written back to Text1 as one block at
            ' section ends rather than appended line by line.
            Dim KAKO_TXT As String = fmLOG.Instance.Text1.Text
            'データは…
            '//１行目
            BUF_HEAD = Split(BUF_STR(0), ",")
            ' The first field is compared with the number 2000 through VB's implicit conversion; a
            ' non-numeric field throws a cast error, which the Catch turns into its own error
            ' number instead of 1098.
            If BUF_HEAD(0) <> 2000 Then Err.Raise(1098)
            '//２行目
            BUF_HEAD = Split(BUF_STR(1), ",")
            ' The second line must start with the HEAD: label or the merge stops with error 1099.
            If BUF_HEAD(0) <> "HEAD:" Then Err.Raise(1099)
            '//３行目namaノード
            '//名前と学校の種類
            BUF_HEAD = Split(BUF_STR(2), ",")
            ' Third line: fields 0 to 5 are the six school-type values stored into MintGakko(1..6)
            ' and field 6 is the group name; fewer than seven fields raises an index error.
            MstrGName = BUF_HEAD(6)   '第二=グループ名（自治体など）
            For i = 0 To 5 '//学校種類を書く
                MintGakko(i + 1) = CInt(BUF_HEAD(i))
            Next

            '//４行目
            '日本語の総クラス数
            BUF_HEAD = Split(BUF_STR(3), ",")
            ' Fourth line: field 0 is a name string and field 1 an integer kept in MintHiruyasumi.
            MstrJName = BUF_HEAD(0)
            MintHiruyasumi = CInt(BUF_HEAD(1))

            '//５行目
            '日の最大数
            BUF_HEAD = Split(BUF_STR(4), ",")
            ' Fifth line: field 0 is the day count and fields 1 to 14 go to MstrDay(1..14)
            ' unchanged; Array.Copy throws if the line has fewer than 15 fields, which aborts the
            ' merge.
            MintDay = CInt(BUF_HEAD(0))
            Array.Copy(BUF_HEAD, 1, MstrDay, 1, 14)
            '//６行目
            '時限の最大数
            BUF_HEAD = Split(BUF_STR(5), ",")
            'ヘッダの時限数で最大数を設定して　デフォルトにする
            MintHour = CInt(BUF_HEAD(0))
            ' Sixth line: field 0 sets MintHour and fields 1 to 16 go to MstrHour(1..16), so the
            ' line needs at least 17 fields.
            Array.Copy(BUF_HEAD, 1, MstrHour, 1, 16)
            '//7行目オプション情報行
            MintKihon = fstrMiNMExpand(BUF_STR(6))

            '//８行目
            BUF_HEAD = Split(BUF_STR(7), ",")
            work1 = BUF_HEAD(0)
            ' The eighth line must carry the OPTION: label; the ninth line (index 8) then gives
            ' MintOPTKamMAX.
            If work1 <> "OPTION:" Then Err.Raise(1099)
            '//９行目（あってもなくても０行は書く）
            BUF_HEAD = Split(BUF_STR(8), ",")
            'ブロツクの最大数を変数にセット
            MintOPTKamMAX = CInt(BUF_HEAD(0))

            '//10行目以下
            For X = 0 To MintOPTKamMAX
                ' Option rows start at index 9 and run for MintOPTKamMAX + 1 rows because the loop
                ' counts from 0; with a maximum of 2, rows 9, 10 and 11 are read and iline ends at
                ' 11.
                iline = X + 8 + 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                ' Each option row supplies four comma fields, stored column-wise as
                ' MintOPTKam(field, row).
                For Y = 0 To 3 '１オプションにつき４行
                    MintOPTKam(Y, X) = CShort(BUF_DAT(Y))
                Next Y
            Next X
            '//書式例：０オプションのときの戻り値
            '         intOPTKam(0,0)=0,intOPTKam(1,0)=0,intOPTKam(2,0)=0,intOPTKam(3,0)
            '//512-x行目（作成学年の行）

            iline += 1 '//513-x行目（ファイルバージョンの行）
            ' Two increments: the row straight after the option block is passed over and the next
            ' one is read. With iline at 11, row 12 is skipped and row 13 is parsed here.
            iline += 1
            BUF_HEAD = BUF_STR(iline).Split(New Char() {","c})
            ' Fields 0, 4 and 5 of this row are read, so it must have at least six fields.
            ss = CInt(BUF_HEAD(0))
            work3 = BUF_HEAD(4)
            work4 = BUF_HEAD(5)

            '//x+1行目 '--------クラス-----------------
            iline += 1
            ' CLASS: header row; the count in field 1 is converted before the label is checked, so
            ' a non-numeric count fails with a cast error rather than 1099.
            BUF_HEAD = BUF_STR(iline).Split(New Char() {","c})
            '//１データ目
            work1 = BUF_HEAD(0) '//項目名　
            '//2データめ=クラス数
            MintClass = CShort(BUF_HEAD(1))
            If work1 <> "CLASS:" Then Err.Raise(1099)
            ' Both arrays are sized to the file's class count plus two, giving slot 0 and one
            ' spare slot past the last record.
            Array.Resize(MClass, MintClass + 2)
            Array.Resize(InClass2020, MintClass + 2)
            FixClass(MClass)
            ' Three rows after the header are skipped; each class record then spans three rows:
            ' number and names, room and attribute fields, lock and option string.
            iline = iline + 3
            For XClass = 1 To MintClass
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c}) '//番号
                ' intNum first holds the number written in the file; it is replaced by the merged
                ' index at the end of this iteration.
                MClass(XClass).intNum = CInt(BUF_DAT(0))
                MClass(XClass).strName = BUF_DAT(1)
                MClass(XClass).strName1 = BUF_DAT(2)
                MClass(XClass).strName2 = BUF_DAT(3)
                'ioptではない
                If Not (BUF_DAT(4)) Is Nothing Then MClass(XClass).intSchool = GakkoFLG_to_Int(BUF_DAT(4))

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c}) '//番号
                MClass(XClass).intRoom = CInt(BUF_DAT(0))
                MClass(XClass).intLEN = CInt(BUF_DAT(1))
                MClass(XClass).strZoku1 = BUF_DAT(2)
                MClass(XClass).strZoku2 = BUF_DAT(3)
                MClass(XClass).strZoku3 = BUF_DAT(4)

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MClass(XClass).iLock = CInt(BUF_DAT(0))
                MClass(XClass).strZoku4 = ""
                ' The option string in field 1 is expanded and then passed to ilColorJunCONV
                ' together with the colour and print-order fields of the same record.
                MClass(XClass).iOPT = fstrMiNMExpand(BUF_DAT(1))
                ilColorJunCONV(MClass(XClass).iOPT, MClass(XClass).lngColor, MClass(XClass).intPRTJun)
                ' Option cell (0, 7) equal to 2 sets the class mask flag; any other value clears
                ' it.
                If MClass(XClass).iOPT.iNM(0, 7) = 2 Then
                    MClass(XClass).optMASK = 1
                Else
                    MClass(XClass).optMASK = 0
                End If

                '//同じものがあるか 1)全く同じか 2)学校違い 3)新規
                sCN = 0
                ' Matching happens only when gintOPTMC is 1 and this record's position exists in
                ' the merged table; otherwise each file class is appended even if an identical one
                ' is already loaded. A match needs strName, strName1 and strName2 all equal.
                If XClass <= gintClass AndAlso gintOPTMC = 1 Then
                    If Class_Renamed(XClass).strName = MClass(XClass).strName _
                        AndAlso Class_Renamed(XClass).strName1 = MClass(XClass).strName1 _
                        AndAlso Class_Renamed(XClass).strName2 = MClass(XClass).strName2 Then
                        sCN = XClass
                    Else
                        ' When the same position differs, the whole table is scanned from index 1
                        ' and the first entry with equal names wins. For example, file class 3
                        ' whose names equal merged entry 5 gets sCN = 5 and is logged as found.
                        For k = 1 To gintClass
                            If Class_Renamed(k).strName = MClass(XClass).strName _
                                AndAlso Class_Renamed(k).strName1 = MClass(XClass).strName1 _
                                AndAlso Class_Renamed(k).strName2 = MClass(XClass).strName2 Then
                                sCN = k
                                Exit For
                            End If
                        Next
                        ' No match anywhere means a new entry one past the current end.
                        If sCN = 0 Then sCN = gintClass + 1
                    End If
                Else
                    sCN = gintClass + 1
                End If
                If sCN > gintClass Then
                    ' The table and its InClass2020 companion grow together so the new index has a
                    ' grid for the clash checks later; ReDim Preserve keeps existing entries and
                    ' leaves one spare slot past the last.
                    gintClass = gintClass + 1
                    ReDim Preserve InClass2020(gintClass + 1)
                    ReDim Preserve Class_Renamed(gintClass + 1)
                    For tt = gintClass - 1 To gintClass + 1
                        InClass2020(tt).Initialize()
                        Class_Renamed(tt).Initialize()
                    Next
                    sCN = gintClass
                    Class_Renamed(sCN) = MClass(XClass).Clones()   'Arrayクラスのclone を使用
                    '//書き込み
                    KAKO_TXT = KAKO_TXT & "クラス " & Trim(Class_Renamed(sCN).strName) & "を追加しました" & vbCrLf
                Else
                    ' A found entry is logged but not altered; nothing from the file record
                    ' overwrites it.
                    KAKO_TXT = KAKO_TXT & "クラス " & Trim(Class_Renamed(sCN).strName) & "を見つけました" & vbCrLf
                End If
                ' As with rooms, intNum now holds the merged Class index.
                MClass(XClass).intNum = sCN
            Next
            ' The class part of the log is flushed to the window here.
            KAKO_TXT = KAKO_TXT & vbCrLf
            fmLOG.Instance.Text1.Text = KAKO_TXT
            ' Slot 0 of the staging array never holds a file record; its names are blanked once
            ' the section ends.
            MClass(0).strName = ""
            MClass(0).strName1 = ""
            MClass(0).strName2 = ""
            iline += 1

            '//x+1行目
            BUF_HEAD = BUF_STR(iline).Split(New Char() {","c})
            ' ROOM: header parsed like CLASS:: count first, then the label check, then three
            ' skipped rows and three-row records.
            MintRoom = CShort(BUF_HEAD(1))
            If BUF_HEAD(0) <> "ROOM:" Then Err.Raise(1099)
            Array.Resize(MRoom, MintRoom + 2)
            Array.Resize(InRoom2020, MintRoom + 2)
            ' FixClass is applied to the room staging array as it was to the class one.
            FixClass(MRoom)
            iline += 3
            For XClass = 1 To MintRoom
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MRoom(XClass).intNum = CInt(BUF_DAT(0))
                MRoom(XClass).strName = BUF_DAT(1)
                MRoom(XClass).strName1 = BUF_DAT(2)
                MRoom(XClass).strName2 = BUF_DAT(3)
                'ioptではない
                If Not (BUF_DAT(4)) Is Nothing Then MRoom(XClass).intSchool = GakkoFLG_to_Int(BUF_DAT(4))
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MRoom(XClass).intRoom = CInt(BUF_DAT(0))
                MRoom(XClass).intLEN = CInt(BUF_DAT(1))
                MRoom(XClass).strZoku1 = BUF_DAT(2)
                MRoom(XClass).strZoku2 = BUF_DAT(3)
                MRoom(XClass).strZoku3 = BUF_DAT(4)

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MRoom(XClass).iLock = CInt(BUF_DAT(0))
                MRoom(XClass).strZoku4 = ""
                MRoom(XClass).iOPT = fstrMiNMExpand(BUF_DAT(1))
                ilColorJunCONV(MRoom(XClass).iOPT, MRoom(XClass).lngColor, MRoom(XClass).intPRTJun)

                '//同じものがあるか 1)全く同じか 2)学校違い 3)新規
                sCN = 0
                ' Room matching follows the class rules, gated by gintOPTMR.
                If XClass <= gintRoom AndAlso gintOPTMR = 1 Then
                    If Room(XClass).strName = MRoom(XClass).strName _
                        AndAlso Room(XClass).strName1 = MRoom(XClass).strName1 _
                        AndAlso Room(XClass).strName2 = MRoom(XClass).strName2 Then
                        sCN = XClass
                    Else
                        For k = 1 To gintRoom
                            If Room(k).strName = MRoom(XClass).strName _
                                AndAlso Room(k).strName1 = MRoom(XClass).strName1 _
                                AndAlso Room(k).strName2 = MRoom(XClass).strName2 Then
                                sCN = k
                                Exit For
                            End If
                        Next
                        If sCN = 0 Then sCN = gintRoom + 1
                    End If
                Else
                    sCN = gintRoom + 1
                End If
                If sCN > gintRoom Then
                    '//新規
                    gintRoom = gintRoom + 1
                    ' Room and InRoom2020 grow together by one entry with a spare slot, as for
                    ' classes.
                    ReDim Preserve Room(gintRoom + 1)
                    ReDim Preserve InRoom2020(gintRoom + 1)

                    For tt = gintRoom - 1 To gintRoom + 1
                        Room(tt).Initialize()
                        InRoom2020(tt).Initialize()
                    Next
                    sCN = gintRoom
                    Room(sCN) = MRoom(XClass).Clones
                    '//書き込み
                    KAKO_TXT = KAKO_TXT & "教室 " & Trim(Room(sCN).strName) & "を追加しました" & vbCrLf
                Else
                    '//教室発見
                    KAKO_TXT = KAKO_TXT & "教室 " & Trim(Room(sCN).strName) & "を見つけました" & vbCrLf
                End If
                ' From here on MRoom(n).intNum maps file room n to its merged index; subjects,
                ' Sentaku members and JUGYO members all translate through it.
                MRoom(XClass).intNum = sCN

            Next
            ' Unlike the other sections, the room log is not written to the window here; it
            ' appears when the subject section flushes KAKO_TXT.
            KAKO_TXT = KAKO_TXT & vbCrLf
            MRoom(0).strName = ""
            MRoom(0).strName1 = ""
            MRoom(0).strName2 = ""
            ' Room slot 0 gets intLEN 20 while its names are blanked.
            MRoom(0).intLEN = 20

            '【科目】
            '//x+1行目の続き
            iline += 1
            BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
            ' LESSON: header handled like the earlier sections.
            MintLesson = CShort(BUF_DAT(1))
            If BUF_DAT(0) <> "LESSON:" Then Err.Raise(1099)
            ' ReDim without Preserve replaces both arrays with new ones sized to the file's
            ' subject count plus two, so whatever InLesson2020 held is discarded before subjects
            ' are merged.
            ReDim MLesson(MintLesson + 1)
            ReDim InLesson2020(MintLesson + 1)
            FixLesson(MLesson)
            iline += 3
            '//名前と学校の種類
            For XClass = 1 To MintLesson
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MLesson(XClass).intNum = CInt(BUF_DAT(0))
                MLesson(XClass).strName = BUF_DAT(1)
                MLesson(XClass).strName1 = BUF_DAT(2)
                MLesson(XClass).strName2 = BUF_DAT(3)
                'ioptではない
                If Not (BUF_DAT(4)) Is Nothing Then MLesson(XClass).intSchool = GakkoFLG_to_Int(BUF_DAT(4))
                '//標準教室装備、標準先生数、時限配置方法
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MLesson(XClass).intRoom = CInt(BUF_DAT(0))
                MLesson(XClass).intLEN = CInt(BUF_DAT(1))
                MLesson(XClass).strZoku1 = BUF_DAT(2)
                MLesson(XClass).strZoku2 = BUF_DAT(3)
                MLesson(XClass).strZoku3 = BUF_DAT(4)

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MLesson(XClass).iLock = CInt(BUF_DAT(0))
                ' A standard room number beyond the file's room count is cleared to 0 so the MRoom
                ' lookup further down stays in range.
                If MLesson(XClass).intRoom > MintRoom Then MLesson(XClass).intRoom = 0
                MLesson(XClass).iOPT = fstrMiNMExpand(BUF_DAT(1))
                ilColorJunCONV(MLesson(XClass).iOPT, MLesson(XClass).lngColor, MLesson(XClass).intPRTJun)

                ' Option cell (0, 8) is copied into intNOCount.
                MLesson(XClass).intNOCount = MLesson(XClass).iOPT.iNM(0, 8)

                ' Cells (0, 7), (0, 6) and (0, 4) are each turned into a 0/1 flag by subtracting
                ' 1, and anything outside 0..1 falls back to 0. For example 2 gives 1 and 1 gives
                ' 0, while 0 or 3 give -1 or 2 and are reset to 0.
                MLesson(XClass).int2PDay = MLesson(XClass).iOPT.iNM(0, 7) - 1
                If MLesson(XClass).int2PDay < 0 OrElse MLesson(XClass).int2PDay > 1 Then
                    MLesson(XClass).int2PDay = 0
                End If
                MLesson(XClass).int2DayRun = MLesson(XClass).iOPT.iNM(0, 6) - 1
                If MLesson(XClass).int2DayRun < 0 OrElse MLesson(XClass).int2DayRun > 1 Then
                    MLesson(XClass).int2DayRun = 0
                End If
                ' Cell (0, 5) equal to 2 sets the subject mask flag.
                If MLesson(XClass).iOPT.iNM(0, 5) = 2 Then
                    MLesson(XClass).optMASK = 1
                Else
                    MLesson(XClass).optMASK = 0
                End If
                MLesson(XClass).int2NoAFTN = MLesson(XClass).iOPT.iNM(0, 4) - 1
                If MLesson(XClass).int2NoAFTN < 0 OrElse MLesson(XClass).int2NoAFTN > 1 Then
                    MLesson(XClass).int2NoAFTN = 0
                End If
                ' The range check is repeated, then a nonzero file room number is swapped for its
                ' merged index. Example: a subject whose file room is 2, where MRoom(2).intNum =
                ' 7, ends with intRoom 7; a room number of 0 stays 0.
                If MLesson(XClass).intRoom > MintRoom Then MLesson(XClass).intRoom = 0
                If MLesson(XClass).intRoom > 0 Then MLesson(XClass).intRoom = MRoom(MLesson(XClass).intRoom).intNum

                ' The option grid is expanded again from the same field and a clone of its iNM
                ' array is stored, after which colour, print order and intNOCount are recomputed
                ' from it.
                MLesson(XClass).iOPT.iNM = fstrMiNMExpand(BUF_DAT(1)).iNM.Clone
                ilColorJunCONV(MLesson(XClass).iOPT, MLesson(XClass).lngColor, MLesson(XClass).intPRTJun)
                MLesson(XClass).intNOCount = MLesson(XClass).iOPT.iNM(0, 8)


                '//同じものがあるか 1)全く同じか 2)学校違い 3)新規
                cc = 0
                ' Subject matching uses the same three-name rule, gated by gintOPTML, with cc as
                ' the result.
                If XClass <= gintLesson AndAlso gintOPTML = 1 Then
                    If Lesson(XClass).strName = MLesson(XClass).strName _
                        AndAlso Lesson(XClass).strName1 = MLesson(XClass).strName1 _
                        AndAlso Lesson(XClass).strName2 = MLesson(XClass).strName2 Then
                        cc = XClass
                    Else
                        For k = 1 To gintLesson
                            If Lesson(k).strName = MLesson(XClass).strName _
                           AndAlso Lesson(k).strName1 = MLesson(XClass).strName1 _
                           AndAlso Lesson(k).strName2 = MLesson(XClass).strName2 Then
                                cc = k
                                Exit For
                            End If
                        Next
                        If cc = 0 Then cc = gintLesson + 1
                    End If
                Else
                    cc = gintLesson + 1
                End If

                If cc > gintLesson Then
                    '//新規
                    gintLesson = gintLesson + 1
                    ' Lesson and InLesson2020 grow together with one spare slot.
                    ReDim Preserve Lesson(gintLesson + 1)
                    ReDim Preserve InLesson2020(gintLesson + 1)
                    For tt = gintLesson - 1 To gintLesson + 1
                        Lesson(tt).Initialize()
                        InLesson2020(tt).Initialize()
                    Next
                    cc = gintLesson
                    Lesson(cc) = MLesson(XClass).Clones
                    '//書き込み
                    KAKO_TXT = KAKO_TXT & "科目 " & Trim(Lesson(cc).strName) & "を追加しました" & vbCrLf

                Else
                    '//科目発見
                    KAKO_TXT = KAKO_TXT & "科目 " & Trim(Lesson(cc).strName) & "を見つけました" & vbCrLf
                End If
                '//CLASSとブロックが違ったら　ブロックもいれかえる処理↑！
                MLesson(XClass).intNum = cc
            Next
            ' Class, room and subject logs reach the window together here.
            KAKO_TXT = KAKO_TXT & vbCrLf
            fmLOG.Instance.Text1.Text = KAKO_TXT
            MLesson(0).strName = ""
            MLesson(0).strName1 = ""
            MLesson(0).strName2 = ""

            'TEACHスタート
            '//五十七行目

            iline += 1
            BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
            ' TEACH: header handled like the earlier sections.
            MintTeach = CShort(BUF_DAT(1))
            If BUF_DAT(0) <> "TEACH:" Then Err.Raise(1099)
            Array.Resize(MTeach, MintTeach + 2)
            Array.Resize(InTeach2020, MintTeach + 2)
            FixTeach(MTeach)
            iline += 3
            '//名前と学校の種類
            For XClass = 1 To MintTeach
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MTeach(XClass).intNum = CInt(BUF_DAT(0))
                MTeach(XClass).strName = BUF_DAT(1)
                MTeach(XClass).strName1 = BUF_DAT(2)
                MTeach(XClass).strName2 = BUF_DAT(3)
                'ioptではない
                If Not (BUF_DAT(4)) Is Nothing Then MTeach(XClass).intSchool = GakkoFLG_to_Int(BUF_DAT(4))
                '//標準教室装備、標準先生数、時限配置方法

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                ' Teacher rows carry more fields than the other masters: the second row needs
                ' eight, ending with a packed condition string in field 7.
                MTeach(XClass).intRoom = CInt(BUF_DAT(0))
                MTeach(XClass).intLEN = CInt(BUF_DAT(1))
                MTeach(XClass).strZoku1 = BUF_DAT(2)
                MTeach(XClass).strZoku2 = BUF_DAT(3)
                MTeach(XClass).strZoku3 = BUF_DAT(4)
                MTeach(XClass).strZoku4 = BUF_DAT(5)
                MTeach(XClass).strZoku5 = BUF_DAT(6)
                work1 = BUF_DAT(7)
                ' opt1JKN and strZoku6 are reset before decoding field 7; optONAJ and optNJKN are
                ' only written when the string is at least four characters, so shorter strings
                ' leave them as they were.
                MTeach(XClass).opt1JKN = 0
                MTeach(XClass).strZoku6 = ""
                If work1 <> "" Then
                    ' The packed string is positional: character 1 goes through Val into opt1JKN,
                    ' character 2 is optONAJ with '-' meaning 0, characters 3-4 are optNJKN, and
                    ' anything from character 5 on is strZoku6. "1205x" gives 1, 2, 5 and "x";
                    ' "1-12" gives 1, 0, 12 and an empty strZoku6. Any other non-digit in position
                    ' 2 throws and aborts the merge.
                    MTeach(XClass).opt1JKN = CInt(Val(Left(work1, 1)))
                    If Len(work1) >= 4 Then
                        If Mid(work1, 2, 1) <> "-" Then MTeach(XClass).optONAJ = CShort(Mid(work1, 2, 1)) Else MTeach(XClass).optONAJ = 0
                    End If
                    If Len(work1) >= 4 Then MTeach(XClass).optNJKN = CShort(Mid(work1, 3, 2))
                    If Len(work1) > 4 Then MTeach(XClass).strZoku6 = Mid(work1, 5)
                End If

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                ' The third teacher row holds RENZOK, MAX, MASK, lock and the option string, in
                ' that order.
                MTeach(XClass).optRENZOK = CInt(BUF_DAT(0))
                MTeach(XClass).optMAX = CInt(BUF_DAT(1))
                MTeach(XClass).optMASK = CInt(BUF_DAT(2))
                MTeach(XClass).iLock = CInt(BUF_DAT(3))
                MTeach(XClass).iOPT = fstrMiNMExpand(BUF_DAT(4))
                ' An intLEN of 0 is raised to 1.
                If MTeach(XClass).intLEN = 0 Then MTeach(XClass).intLEN = 1
                ' intRoom is kept only when it lies between 1 and the file's class count;
                ' otherwise both it and strZoku3 are cleared. It is compared against MintClass and
                ' is not translated through MClass.
                If MTeach(XClass).intRoom <= MintClass AndAlso MTeach(XClass).intRoom > 0 Then
                Else
                    MTeach(XClass).intRoom = 0 : MTeach(XClass).strZoku3 = ""
                End If
                ilColorJunCONV(MTeach(XClass).iOPT, MTeach(XClass).lngColor, MTeach(XClass).intPRTJun)

                '//同じものがあるか 1)全く同じか 2)学校違い 3)新規
                cc = 0
                ' Teacher matching uses the same three-name rule, gated by gintOPTMT.
                If XClass <= gintTeach AndAlso gintOPTMT = 1 Then
                    If Teach(XClass).strName = MTeach(XClass).strName _
                            AndAlso Teach(XClass).strName1 = MTeach(XClass).strName1 _
                            AndAlso Teach(XClass).strName2 = MTeach(XClass).strName2 Then
                        cc = XClass
                    Else
                        For k = 1 To gintTeach
                            If Teach(k).strName = MTeach(XClass).strName _
                      AndAlso Teach(k).strName1 = MTeach(XClass).strName1 _
                      AndAlso Teach(k).strName2 = MTeach(XClass).strName2 Then
                                cc = k
                                Exit For
                            End If
                        Next
                        If cc = 0 Then cc = gintTeach + 1
                    End If
                Else
                    cc = gintTeach + 1
                End If
                If cc > gintTeach Then
                    '//新規
                    gintTeach = gintTeach + 1
                    ' Teach and InTeach2020 grow in step so a new teacher has a grid for the clash
                    ' checks.
                    ReDim Preserve Teach(gintTeach + 1)
                    ReDim Preserve InTeach2020(gintTeach + 1)
                    For tt = gintTeach - 1 To gintTeach + 1
                        Teach(tt).Initialize()
                        InTeach2020(tt).Initialize()
                    Next
                    cc = gintTeach
                    Teach(cc) = MTeach(XClass).Clones()
                    '//書き込み
                    KAKO_TXT = KAKO_TXT & "先生 " & Trim(Teach(cc).strName) & "を追加しました" & vbCrLf

                Else
                    '//先生発見
                    KAKO_TXT = KAKO_TXT & "先生 " & Trim(Teach(cc).strName) & "を見つけました" & vbCrLf
                End If
                MTeach(XClass).intNum = cc
            Next
            MTeach(0).strName = ""
            MTeach(0).strName1 = ""
            MTeach(0).strName2 = ""
            ' Teacher slot 0 gets intLEN 10.
            MTeach(0).intLEN = 10
            KAKO_TXT = KAKO_TXT & vbCrLf
            fmLOG.Instance.Text1.Text = KAKO_TXT

            'SENTAKU-JKスタート
            '//五十七行目はファイルバージョンを示す行
            iline += 1
            BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
            ' SJYUGYO: header; the count is read before the label is checked.
            MintSJyugyo = CShort(BUF_DAT(1))
            If BUF_DAT(0) <> "SJYUGYO:" Then Err.Raise(1099)
            ' Sized to the count plus two; unlike the master sections, the record loop below
            ' starts at 0, so record 0 is read from the file as well.
            Array.Resize(MSentaku, MintSJyugyo + 2)
            InitTbGOUDO(MSentaku)


            '//名前つき
            For XClass = 0 To MintSJyugyo
                ' yoyaku starts clear for each record.
                yoyaku = 0
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                ' Record layout: a name row, a lock/option row, a row with the last member index,
                ' that many plus one member rows (indices 0 to intCRLTMAX), a row with the period
                ' count, then one row per period.
                MSentaku(XClass).intNum = CInt(BUF_DAT(0))
                MSentaku(XClass).strName = BUF_DAT(1)
                MSentaku(XClass).strName1 = BUF_DAT(2)
                MSentaku(XClass).strName2 = BUF_DAT(3)
                ' Empty alternate names fall back to the main name.
                If Trim(MSentaku(XClass).strName1) = "" Then MSentaku(XClass).strName1 = MSentaku(XClass).strName
                If Trim(MSentaku(XClass).strName2) = "" Then MSentaku(XClass).strName2 = MSentaku(XClass).strName
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MSentaku(XClass).iLock = CInt(BUF_DAT(0))
                MSentaku(XClass).iOPT = fstrMiNMExpand(BUF_DAT(1)).iNM.Clone()

                iline += 1
                ' A bare number, not a comma list; intCRLTMAX is the highest member index, so
                ' intCRLTMAX + 1 member rows follow.
                MSentaku(XClass).intCRLTMAX = CInt(BUF_STR(iline))
                For CRLTCNT As Integer = 0 To MSentaku(XClass).intCRLTMAX
                    'CRLTスタート
                    MSentaku(XClass).JName(0) = ""
                    str2 = "                 "
                    iline += 1
                    BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                    ' Member fields appear in the file as class, subject, room, teacher.
                    MSentaku(XClass).CRLT(CRLTCNT).intC = CInt(BUF_DAT(0))
                    MSentaku(XClass).CRLT(CRLTCNT).intL = CInt(BUF_DAT(1))
                    MSentaku(XClass).CRLT(CRLTCNT).intR = CInt(BUF_DAT(2))
                    MSentaku(XClass).CRLT(CRLTCNT).intT = CInt(BUF_DAT(3))
                    ' Field 4 is the participation flag string: padded to at least 33 characters
                    ' with NUL characters turned into spaces, and the check below trims anything
                    ' longer to exactly 33 (indices 0 to 32). A field "○ ○" becomes those three
                    ' characters followed by 30 spaces.
                    MSentaku(XClass).CRLT(CRLTCNT).jFlg = BUF_DAT(4).PadRight(33).Replace(Chr(0), " ").ToCharArray()
                    If MSentaku(XClass).CRLT(CRLTCNT).jFlg Is Nothing Then
                        ReDim MSentaku(XClass).CRLT(CRLTCNT).jFlg(32)
                    ElseIf MSentaku(XClass).CRLT(CRLTCNT).jFlg.Length <> 33 Then
                        ReDim Preserve MSentaku(XClass).CRLT(CRLTCNT).jFlg(32)
                    End If
                    str2 = BUF_DAT(5)
                    ' Member row 0 is stored as read: it is not range-checked, remapped or named.
                    If CRLTCNT > 0 Then
                        ' A class or subject number outside 1..file count is cleared and marks the
                        ' record for unplacing; an out-of-range room or teacher is only cleared.
                        If MSentaku(XClass).CRLT(CRLTCNT).intC > MintClass OrElse
                       MSentaku(XClass).CRLT(CRLTCNT).intC <= 0 Then
                            MSentaku(XClass).CRLT(CRLTCNT).intC = 0
                            yoyaku = 1
                        End If
                        If MSentaku(XClass).CRLT(CRLTCNT).intR > MintRoom OrElse
                            MSentaku(XClass).CRLT(CRLTCNT).intR <= 0 Then
                            MSentaku(XClass).CRLT(CRLTCNT).intR = 0
                        End If
                        If MSentaku(XClass).CRLT(CRLTCNT).intL > MintLesson OrElse
                        MSentaku(XClass).CRLT(CRLTCNT).intL <= 0 Then
                            MSentaku(XClass).CRLT(CRLTCNT).intL = 0
                            yoyaku = 1
                        End If
                        If MSentaku(XClass).CRLT(CRLTCNT).intT > MintTeach OrElse
                        MSentaku(XClass).CRLT(CRLTCNT).intT <= 0 Then
                            MSentaku(XClass).CRLT(CRLTCNT).intT = 0
                        End If
                        ' Member numbers become the merged indices.
                        If MSentaku(XClass).CRLT(CRLTCNT).intC > 0 Then MSentaku(XClass).CRLT(CRLTCNT).intC = MClass(MSentaku(XClass).CRLT(CRLTCNT).intC).intNum
                        If MSentaku(XClass).CRLT(CRLTCNT).intR > 0 Then MSentaku(XClass).CRLT(CRLTCNT).intR = MRoom(MSentaku(XClass).CRLT(CRLTCNT).intR).intNum
                        If MSentaku(XClass).CRLT(CRLTCNT).intL > 0 Then MSentaku(XClass).CRLT(CRLTCNT).intL = MLesson(MSentaku(XClass).CRLT(CRLTCNT).intL).intNum
                        If MSentaku(XClass).CRLT(CRLTCNT).intT > 0 Then MSentaku(XClass).CRLT(CRLTCNT).intT = MTeach(MSentaku(XClass).CRLT(CRLTCNT).intT).intNum
                        ' A name longer than 16 characters after trimming is cut into three slices
                        ' of the untrimmed field: characters 1-16, 17-32 and 33 onward, and empty
                        ' second or third slices fall back to the first. For a 20-character name
                        ' the second slice gets characters 17-20 and the third, being empty,
                        ' repeats the first.
                        If Len(Trim(str2)) > 16 Then
                            MSentaku(XClass).JName(CRLTCNT) = fstrCRcut(Trim(Mid(str2, 1, 16)), 0)
                            MSentaku(XClass).JName1(CRLTCNT) = fstrCRcut(Trim(Mid(str2, 17, 16)), 0)
                            If Trim(MSentaku(XClass).JName1(CRLTCNT)) = "" Then MSentaku(XClass).JName1(CRLTCNT) = MSentaku(XClass).JName(CRLTCNT)
                            MSentaku(XClass).JName2(CRLTCNT) = fstrCRcut(Trim(Mid(str2, 33)), 0)
                            If Trim(MSentaku(XClass).JName2(CRLTCNT)) = "" Then MSentaku(XClass).JName2(CRLTCNT) = MSentaku(XClass).JName(CRLTCNT)
                        Else
                            ' Names of 16 characters or fewer fill all three variants alike.
                            MSentaku(XClass).JName(CRLTCNT) = fstrCRcut(Trim(str2), 0)
                            MSentaku(XClass).JName1(CRLTCNT) = fstrCRcut(Trim(str2), 0)
                            MSentaku(XClass).JName2(CRLTCNT) = fstrCRcut(Trim(str2), 0)
                        End If

                    End If
                Next 'CRLTENDロール
                'MSentaku（XClass).JNAME deloptとかは設定であって　コントロールに設定じゃないからGoudo.clone_modeする
                '会議（老人会議）の選択科目は委員会だけ
                If Trim(MSentaku(XClass).JName(0)) = "" Then
                    ' Default label for member 0 by record name: a name ending in 会議, 科会, 年会, 部会
                    ' or 委員会 becomes 会議; otherwise one ending in 実習 becomes 実習, one starting with
                    ' 総合 becomes 総合, and anything else 同時展開. The padding lets Right and Left work
                    ' on names shorter than the suffix. The meeting test comes first, so 総合会議 gets
                    ' 会議.
                    If Not (Right("  " & Trim(MSentaku(XClass).strName), 2) <> "会議" _
                        AndAlso Right("  " & Trim(MSentaku(XClass).strName), 2) <> "科会" _
                        AndAlso Right("  " & Trim(MSentaku(XClass).strName), 2) <> "年会" _
                        AndAlso Right("  " & Trim(MSentaku(XClass).strName), 2) <> "部会") _
                        OrElse Right("  　" & Trim(MSentaku(XClass).strName), 3) = "委員会" Then
                        MSentaku(XClass).JName(0) = "会議" : MSentaku(XClass).JName1(0) = "会議" : MSentaku(XClass).JName2(0) = "会議"
                    ElseIf Right("  " & Trim(MSentaku(XClass).strName), 2) = "実習" Then
                        MSentaku(XClass).JName(0) = "実習" : MSentaku(XClass).JName1(0) = "実習" : MSentaku(XClass).JName2(0) = "実習"
                    ElseIf Left(Trim(MSentaku(XClass).strName) & "  ", 2) = "総合" Then
                        MSentaku(XClass).JName(0) = "総合" : MSentaku(XClass).JName1(0) = "総合" : MSentaku(XClass).JName2(0) = "総合"
                    Else
                        MSentaku(XClass).JName(0) = "同時展開" : MSentaku(XClass).JName1(0) = "同時展開" : MSentaku(XClass).JName2(0) = "同時展開"
                    End If
                End If

                iline += 1
                ' Period count; each period row holds day, hour, HOPT, Jnum and Knum.
                MSentaku(XClass).numMAX = CInt(BUF_STR(iline))
                For X = 1 To MSentaku(XClass).numMAX
                    iline += 1
                    BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                    MSentaku(XClass).intDnum(X) = CShort(BUF_DAT(0))
                    MSentaku(XClass).intHnum(X) = CShort(BUF_DAT(1))
                    MSentaku(XClass).intNKJH(X).intHOPT = CShort(BUF_DAT(2))
                    MSentaku(XClass).intNKJH(X).intJnum = CShort(BUF_DAT(3))
                    MSentaku(XClass).intNKJH(X).intKnum = CShort(BUF_DAT(4))
                    ' A record with a cleared class or subject keeps its periods but with day and
                    ' hour 0. Unlike JUGYO below, negative day or hour values are not clamped
                    ' here.
                    If yoyaku > 0 Then
                        MSentaku(XClass).intDnum(X) = 0
                        MSentaku(XClass).intHnum(X) = 0
                    End If
                    ' When Knum exceeds the period index, Knum is pulled down to the index and
                    ' Jnum reduced by the same amount; a Jnum that drops to 0 or below resets both
                    ' to the index. X = 2, Jnum 5, Knum 4 gives Jnum 3, Knum 2; X = 1, Jnum 2,
                    ' Knum 3 gives Jnum 0, so both become 1.
                    If MSentaku(XClass).intNKJH(X).intKnum > X Then
                        MSentaku(XClass).intNKJH(X).intJnum = MSentaku(XClass).intNKJH(X).intJnum + X - MSentaku(XClass).intNKJH(X).intKnum
                        MSentaku(XClass).intNKJH(X).intKnum = X
                        If MSentaku(XClass).intNKJH(X).intJnum <= 0 OrElse MSentaku(XClass).intNKJH(X).intKnum <= 0 Then
                            MSentaku(XClass).intNKJH(X).intJnum = X
                            MSentaku(XClass).intNKJH(X).intKnum = X
                        End If

                    End If
                Next X

                '//選択授業を設定する

                ilColorJunCONV2(MSentaku(XClass).iOPT, MSentaku(XClass).lngColor, MSentaku(XClass).intPRTJun)
                ' 0 here means no merged slot; record 0 can end with 0 and is then neither
                ' appended nor logged.
                xSentaku = 0
                ' The same index is tried first. Names, member count, period count and members
                ' 1 to intCRLTMAX must all agree. Member row 0 is not compared, and members
                ' are compared by their merged numbers.
                If XClass <= gintSJyugyo AndAlso gintOPTMSAdd = 1 Then
                    If Sentaku(XClass).strName = MSentaku(XClass).strName _
                             AndAlso Sentaku(XClass).strName1 = MSentaku(XClass).strName1 _
                             AndAlso Sentaku(XClass).strName2 = MSentaku(XClass).strName2 _
                        AndAlso Sentaku(XClass).intCRLTMAX = MSentaku(XClass).intCRLTMAX _
                        AndAlso (Sentaku(XClass).numMAX = MSentaku(XClass).numMAX) Then

                        ' yy doubles as a result flag: a mismatch sets it to -1 before leaving,
                        ' while a full pass leaves it one past intCRLTMAX. With intCRLTMAX 0 the
                        ' loop body never runs, yy stays 1, and names plus counts alone decide the
                        ' match.
                        For yy = 1 To Sentaku(XClass).intCRLTMAX
                            If Sentaku(XClass).CRLT(yy).intC <> MSentaku(XClass).CRLT(yy).intC OrElse
                                Sentaku(XClass).CRLT(yy).intR <> MSentaku(XClass).CRLT(yy).intR OrElse
                                    Sentaku(XClass).CRLT(yy).intL <> MSentaku(XClass).CRLT(yy).intL _
                                    OrElse Sentaku(XClass).CRLT(yy).intT <> MSentaku(XClass).CRLT(yy).intT Then
                                yy = -1
                                Exit For
                            End If
                        Next
                        If yy > 0 Then
                            xSentaku = XClass
                        End If
                    End If
                    ' Record 0 is never looked up in the scan, and the first equal entry from
                    ' index 1 wins; with no match the record is appended.
                    If xSentaku = 0 AndAlso XClass <> 0 Then
                        For k = 1 To gintSJyugyo
                            If Sentaku(k).strName = MSentaku(XClass).strName _
                             AndAlso Sentaku(k).strName1 = MSentaku(XClass).strName1 _
                             AndAlso Sentaku(k).strName2 = MSentaku(XClass).strName2 _
                        AndAlso Sentaku(k).intCRLTMAX = MSentaku(XClass).intCRLTMAX _
                        AndAlso (Sentaku(k).numMAX = MSentaku(XClass).numMAX) Then

                                For yy = 1 To Sentaku(k).intCRLTMAX
                                    If Sentaku(k).CRLT(yy).intC <> MSentaku(XClass).CRLT(yy).intC OrElse
                                Sentaku(k).CRLT(yy).intR <> MSentaku(XClass).CRLT(yy).intR OrElse
                                    Sentaku(k).CRLT(yy).intL <> MSentaku(XClass).CRLT(yy).intL _
                                    OrElse Sentaku(k).CRLT(yy).intT <> MSentaku(XClass).CRLT(yy).intT Then
                                        yy = -1
                                        Exit For
                                    End If
                                Next
                                If yy > 0 Then
                                    xSentaku = k
                                    Exit For
                                End If
                            End If
                        Next
                        If xSentaku = 0 Then
                            xSentaku = gintSJyugyo + 1
                        End If
                    End If
                ElseIf XClass <> 0 Then
                    ' Matching off, or an index beyond the merged table, appends every nonzero
                    ' record.
                    xSentaku = gintSJyugyo + 1
                End If


                If xSentaku > gintSJyugyo Then
                    gintSJyugyo = gintSJyugyo + 1
                    ' Sentaku grows by one with a spare slot; no per-record grid array is grown
                    ' alongside it.
                    ReDim Preserve Sentaku(gintSJyugyo + 1)
                    For tt = gintSJyugyo - 1 To gintSJyugyo + 1
                        Sentaku(tt).Initialize()
                    Next
                    xSentaku = gintSJyugyo
                    Sentaku(xSentaku) = MSentaku(XClass).Clones()
                    KAKO_TXT = KAKO_TXT & "選択合同展開TT授業 " & Trim(Sentaku(xSentaku).strName) & "を追加しました" & vbCrLf
                    '//目的　科目１つのクラス同一時限科目を混合処理
                    If gintOPTMdbl = 1 OrElse gintOPTDbl = 1 Then
                        '１時限に１科目しか置けないクラス(同時決定　又は　最初から制約)-----------------------
                        For jj = 1 To MSentaku(XClass).numMAX
                            ' Only placed periods (day and hour both above 0) are checked, against
                            ' each member row from 1 up.
                            If MSentaku(XClass).intDnum(jj) > 0 _
                            AndAlso MSentaku(XClass).intHnum(jj) > 0 Then
                                '//変数設定
                                For dd = 1 To MSentaku(XClass).intCRLTMAX
                                    'IF  MSENTAKU.INTDNUM（JJ）とINTHNUM(JJ）が設定されている　つまり
                                    '　　使用禁止でない　かつ　重複するクラスがすでに配置されている

                                    If Mid(New String(MSentaku(XClass).CRLT(dd).jFlg), jj, 1) = "○" Then
                                        intDAY = MSentaku(XClass).intDnum(jj)
                                        intHR = MSentaku(XClass).intHnum(jj)
                                        ' These are merged indices; a cleared class or teacher is
                                        ' 0 and indexes slot 0 of the grids.
                                        ii = CShort(MSentaku(XClass).CRLT(dd).intC)
                                        xx = CShort(MSentaku(XClass).CRLT(dd).intR)
                                        j = CShort(MSentaku(XClass).CRLT(dd).intL)
                                        k = CShort(MSentaku(XClass).CRLT(dd).intT)

                                        ' A positive IntNumZero in the merged class grid at that
                                        ' day and hour counts as a clash. With both options 1 the
                                        ' period is unplaced in the file record and the new
                                        ' Sentaku entry, HOPT above 39 is lowered by 10 (45
                                        ' becomes 35, 39 stays) and NOKORIMsgFlg is set; with only
                                        ' gintOPTMdbl the user is warned and the period stays
                                        ' placed.
                                        If InClass2020(ii).DDHH(intDAY)(intHR).IntNumZero > 0 Then
                                            'バグメッセージを消す
                                            If gintOPTMdbl = 1 Then
                                                If gintOPTDbl = 1 Then
                                                    NOKORIMsgFlg = 1
                                                    KAKO_TXT = KAKO_TXT _
                                                    & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                                    & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                                    MSentaku(XClass).intDnum(jj) = 0
                                                    MSentaku(XClass).intHnum(jj) = 0
                                                    If MSentaku(XClass).intNKJH(jj).intHOPT > 39 Then MSentaku(XClass).intNKJH(jj).intHOPT = MSentaku(XClass).intNKJH(jj).intHOPT - 10
                                                    Sentaku(xSentaku).intDnum(jj) = 0
                                                    Sentaku(xSentaku).intHnum(jj) = 0
                                                    If Sentaku(xSentaku).intNKJH(jj).intHOPT > 39 Then Sentaku(xSentaku).intNKJH(jj).intHOPT = Sentaku(xSentaku).intNKJH(jj).intHOPT - 10
                                                Else
                                                    MessageBox.Show(mdi2020.Instance, Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複して配置されます",
                                                         "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                    KAKO_TXT = KAKO_TXT _
                                                    & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                                    & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複しています" & vbCrLf
                                                End If
                                            End If
                                            ' With gintOPTMdbl off, gintOPTDbl decides whether to unplace. Day
                                            ' and hour become 0 in both the file record and the
                                            ' newly added Sentaku entry. Otherwise the clash is
                                            ' only logged.
                                            If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                                KAKO_TXT = KAKO_TXT _
                                                & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                                & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                                MSentaku(XClass).intDnum(jj) = 0
                                                MSentaku(XClass).intHnum(jj) = 0
                                                If MSentaku(XClass).intNKJH(jj).intHOPT > 39 Then MSentaku(XClass).intNKJH(jj).intHOPT = MSentaku(XClass).intNKJH(jj).intHOPT - 10
                                                Sentaku(xSentaku).intDnum(jj) = 0
                                                Sentaku(xSentaku).intHnum(jj) = 0
                                                If Sentaku(xSentaku).intNKJH(jj).intHOPT > 39 Then Sentaku(xSentaku).intNKJH(jj).intHOPT = Sentaku(xSentaku).intNKJH(jj).intHOPT - 10
                                            ElseIf gintOPTMdbl <> 1 Then
                                                KAKO_TXT = KAKO_TXT _
                                                & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                                & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複しています" & vbCrLf
                                            End If
                                        End If
                                        ' The teacher grid is checked with the saved intDAY and
                                        ' intHR, so it runs even when the class check has already
                                        ' unplaced this period; one period can be logged once per
                                        ' clashing member and grid, and HOPT is lowered again if
                                        ' it is still above 39.
                                        If InTeach2020(k).DDHH(intDAY)(intHR).IntNumZero > 0 Then

                                            If gintOPTMdbl = 1 Then
                                                If gintOPTDbl = 1 Then
                                                    NOKORIMsgFlg = 1
                                                    KAKO_TXT = KAKO_TXT _
                                                    & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                                    & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                                    MSentaku(XClass).intDnum(jj) = 0
                                                    MSentaku(XClass).intHnum(jj) = 0
                                                    If MSentaku(XClass).intNKJH(jj).intHOPT > 39 Then MSentaku(XClass).intNKJH(jj).intHOPT = MSentaku(XClass).intNKJH(jj).intHOPT - 10
                                                    Sentaku(xSentaku).intDnum(jj) = 0
                                                    Sentaku(xSentaku).intHnum(jj) = 0
                                                    If Sentaku(xSentaku).intNKJH(jj).intHOPT > 39 Then Sentaku(xSentaku).intNKJH(jj).intHOPT = Sentaku(xSentaku).intNKJH(jj).intHOPT - 10
                                                Else
                                                    MessageBox.Show(mdi2020.Instance, Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複して配置されます",
                                                         "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                    KAKO_TXT = KAKO_TXT _
                                                    & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                                    & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複しています" & vbCrLf
                                                End If
                                            End If
                                            ' Same gintOPTMdbl/gintOPTDbl rule as the class check
                                            ' above.
                                            If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                                KAKO_TXT = KAKO_TXT _
                                                & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                                & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                                MSentaku(XClass).intDnum(jj) = 0
                                                MSentaku(XClass).intHnum(jj) = 0
                                                If MSentaku(XClass).intNKJH(jj).intHOPT > 39 Then MSentaku(XClass).intNKJH(jj).intHOPT = MSentaku(XClass).intNKJH(jj).intHOPT - 10
                                                Sentaku(xSentaku).intDnum(jj) = 0
                                                Sentaku(xSentaku).intHnum(jj) = 0
                                                If Sentaku(xSentaku).intNKJH(jj).intHOPT > 39 Then Sentaku(xSentaku).intNKJH(jj).intHOPT = Sentaku(xSentaku).intNKJH(jj).intHOPT - 10
                                            ElseIf gintOPTMdbl <> 1 Then
                                                KAKO_TXT = KAKO_TXT _
                                                & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                                & Trim(gstrHour(intHR)) & "に" & Trim(MSentaku(XClass).strName) & "がほかの授業と重複しています" & vbCrLf
                                            End If
                                        End If
                                    End If

                                Next
                            End If
                        Next
                    End If
                ElseIf XClass > 0 Then
                    ' A matched record is only logged; its periods are not checked for clashes.
                    KAKO_TXT = KAKO_TXT & "選択合同展開TT授業 " & Trim(Sentaku(xSentaku).strName) & "を見つけました" & vbCrLf
                End If
                ' Keeps the merged index in the staging record, as the master sections do.
                MSentaku(XClass).intNum = xSentaku
            Next

            KAKO_TXT = KAKO_TXT & vbCrLf
            fmLOG.Instance.Text1.Text = KAKO_TXT
            ' Slot 0 names of the staging array are blanked once the section is done.
            MSentaku(0).strName = ""
            MSentaku(0).strName1 = ""
            MSentaku(0).strName2 = ""
            'JYUGYO-JKスタート
            '//五十七行目はファイルバージョンを示す行
            iline += 1
            BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
            ' JUGYO: header; each record here has exactly one member row, CRLT(0), instead of a
            ' member list.
            MintJyugyo = CShort(BUF_DAT(1))
            If BUF_DAT(0) <> "JUGYO:" Then Err.Raise(1099)
            Array.Resize(MJUGYO, MintJyugyo + 2)
            InitTbJYUGYO(MJUGYO)
            '//名前つき
            For XClass = 0 To MintJyugyo
                yoyaku = 0
                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                ' Layout per record: names, lock/option, the single member row, the period count,
                ' then one row per period; the loop again starts at record 0.
                MJUGYO(XClass).intNum = CInt(BUF_DAT(0))
                MJUGYO(XClass).strName = BUF_DAT(1)
                MJUGYO(XClass).strName1 = BUF_DAT(2)
                MJUGYO(XClass).strName2 = BUF_DAT(3)

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MJUGYO(XClass).iLock = CInt(BUF_DAT(0))
                MJUGYO(XClass).iOPT = fstrMiNMExpand(BUF_DAT(1)).iNM.Clone()

                iline += 1
                BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                MJUGYO(XClass).CRLT(0).intC = CInt(BUF_DAT(0))
                MJUGYO(XClass).CRLT(0).intL = CInt(BUF_DAT(1))
                MJUGYO(XClass).CRLT(0).intR = CInt(BUF_DAT(2))
                MJUGYO(XClass).CRLT(0).intT = CInt(BUF_DAT(3))
                ' Same 33-character flag handling as the Sentaku members.
                MJUGYO(XClass).CRLT(0).jFlg = BUF_DAT(4).PadRight(33).Replace(Chr(0), " ").ToCharArray()
                If MJUGYO(XClass).CRLT(0).jFlg.Length <> 33 Then
                    ReDim Preserve MJUGYO(XClass).CRLT(0).jFlg(32)
                End If
                ' Names pass through fstrCRcut before matching, so the comparison below uses the
                ' processed strings.
                MJUGYO(XClass).strName = fstrCRcut(MJUGYO(XClass).strName, 0)
                MJUGYO(XClass).strName1 = fstrCRcut(MJUGYO(XClass).strName1, 0)
                MJUGYO(XClass).strName2 = fstrCRcut(MJUGYO(XClass).strName2, 0)
                ' Here row 0 is the member that is range-checked: a class or subject out of range
                ' is cleared and marks the record unplaced, while a room or teacher is only
                ' cleared.
                If MJUGYO(XClass).CRLT(0).intC > MintClass OrElse
                       MJUGYO(XClass).CRLT(0).intC <= 0 Then
                    MJUGYO(XClass).CRLT(0).intC = 0
                    yoyaku = 1
                End If
                If MJUGYO(XClass).CRLT(0).intR > MintRoom OrElse
                    MJUGYO(XClass).CRLT(0).intR <= 0 Then
                    MJUGYO(XClass).CRLT(0).intR = 0
                End If
                If MJUGYO(XClass).CRLT(0).intL > MintLesson OrElse
                    MJUGYO(XClass).CRLT(0).intL <= 0 Then
                    MJUGYO(XClass).CRLT(0).intL = 0
                    yoyaku = 1
                End If
                If MJUGYO(XClass).CRLT(0).intT > MintTeach OrElse
                    MJUGYO(XClass).CRLT(0).intT <= 0 Then
                    MJUGYO(XClass).CRLT(0).intT = 0
                End If
                ' Member numbers become the merged indices.
                If MJUGYO(XClass).CRLT(0).intC > 0 Then MJUGYO(XClass).CRLT(0).intC = MClass(MJUGYO(XClass).CRLT(0).intC).intNum
                If MJUGYO(XClass).CRLT(0).intR > 0 Then MJUGYO(XClass).CRLT(0).intR = MRoom(MJUGYO(XClass).CRLT(0).intR).intNum
                If MJUGYO(XClass).CRLT(0).intL > 0 Then MJUGYO(XClass).CRLT(0).intL = MLesson(MJUGYO(XClass).CRLT(0).intL).intNum
                If MJUGYO(XClass).CRLT(0).intT > 0 Then MJUGYO(XClass).CRLT(0).intT = MTeach(MJUGYO(XClass).CRLT(0).intT).intNum


                iline += 1
                ' Period count row, followed by that many period rows in the Sentaku format.
                MJUGYO(XClass).numMAX = CInt(BUF_STR(iline))

                For X = 1 To MJUGYO(XClass).numMAX
                    iline += 1
                    BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
                    MJUGYO(XClass).intDnum(X) = CShort(BUF_DAT(0))
                    MJUGYO(XClass).intHnum(X) = CShort(BUF_DAT(1))
                    MJUGYO(XClass).intNKJH(X).intHOPT = CShort(BUF_DAT(2))
                    MJUGYO(XClass).intNKJH(X).intJnum = CShort(BUF_DAT(3))
                    MJUGYO(XClass).intNKJH(X).intKnum = CShort(BUF_DAT(4))
                    ' Negative day or hour values are raised to 0; yoyaku can then zero them as
                    ' well.
                    If MJUGYO(XClass).intDnum(X) < 0 Then MJUGYO(XClass).intDnum(X) = 0
                    If MJUGYO(XClass).intHnum(X) < 0 Then MJUGYO(XClass).intHnum(X) = 0
                    If yoyaku > 0 Then
                        MJUGYO(XClass).intDnum(X) = 0
                        MJUGYO(XClass).intHnum(X) = 0
                    End If
                    ' Same Knum/Jnum adjustment as for Sentaku periods.
                    If MJUGYO(XClass).intNKJH(X).intKnum > X Then
                        MJUGYO(XClass).intNKJH(X).intJnum = MJUGYO(XClass).intNKJH(X).intJnum + X - MJUGYO(XClass).intNKJH(X).intKnum
                        MJUGYO(XClass).intNKJH(X).intKnum = X
                        If MJUGYO(XClass).intNKJH(X).intJnum <= 0 OrElse MJUGYO(XClass).intNKJH(X).intKnum <= 0 Then
                            MJUGYO(XClass).intNKJH(X).intJnum = X
                            MJUGYO(XClass).intNKJH(X).intKnum = X
                        End If

                    End If
                Next X

                '//授業を設定する

                xJup = 0
                ' Matching is gated by gintOPTMAdd and compares only strName plus the merged
                ' member numbers and period count; strName1 and strName2 are not compared.
                If XClass <= gintJyugyo AndAlso gintOPTMAdd = 1 Then
                    If JUGYO(XClass).strName = MJUGYO(XClass).strName _
                        AndAlso
                       JUGYO(XClass).CRLT(0).intC = MJUGYO(XClass).CRLT(0).intC _
                        AndAlso JUGYO(XClass).CRLT(0).intR = MJUGYO(XClass).CRLT(0).intR _
                        AndAlso
                        JUGYO(XClass).CRLT(0).intL = MJUGYO(XClass).CRLT(0).intL _
                        AndAlso JUGYO(XClass).CRLT(0).intT = MJUGYO(XClass).CRLT(0).intT _
                        AndAlso
                        (JUGYO(XClass).numMAX = MJUGYO(XClass).numMAX) Then

                        xJup = XClass
                    Else
                        ' Scan from 1, first match wins; unlike Sentaku it also runs for record 0,
                        ' which can then map to an existing entry without being logged.
                        For j = 1 To gintJyugyo
                            If JUGYO(j).strName = MJUGYO(XClass).strName _
                            AndAlso JUGYO(j).CRLT(0).intC = MJUGYO(XClass).CRLT(0).intC _
                             AndAlso JUGYO(j).CRLT(0).intR = MJUGYO(XClass).CRLT(0).intR _
                         AndAlso JUGYO(j).CRLT(0).intL = MJUGYO(XClass).CRLT(0).intL _
                         AndAlso JUGYO(j).CRLT(0).intT = MJUGYO(XClass).CRLT(0).intT _
                          AndAlso (JUGYO(j).numMAX = MJUGYO(XClass).numMAX) Then

                                xJup = j
                                Exit For
                            End If
                        Next
                        ' Record 0 with no match keeps 0 and is skipped.
                        If xJup = 0 AndAlso XClass <> 0 Then
                            xJup = gintJyugyo + 1
                        End If
                    End If
                ElseIf XClass <> 0 Then
                    xJup = gintJyugyo + 1
                End If

                If xJup > gintJyugyo Then
                    gintJyugyo = gintJyugyo + 1
                    ' JUGYO grows by one with a spare slot.
                    ReDim Preserve JUGYO(gintJyugyo + 1)
                    For tt = gintJyugyo - 1 To gintJyugyo + 1
                        JUGYO(tt).Initialize()
                    Next
                    xJup = gintJyugyo
                    JUGYO(xJup) = MJUGYO(XClass).Clones()
                    ' The single member row gives the class, room, subject and teacher used
                    ' for the log and the clash checks. These are merged numbers after range
                    ' clearing.
                    ii = CShort(MJUGYO(XClass).CRLT(0).intC)
                    xx = CShort(MJUGYO(XClass).CRLT(0).intR)
                    j = CShort(MJUGYO(XClass).CRLT(0).intL)
                    k = CShort(MJUGYO(XClass).CRLT(0).intT)
                    ' Teacher and class names for the log come from the merged tables through
                    ' these indices.
                    KAKO_TXT = KAKO_TXT & "授業 " & Trim(Teach(k).strName) & "先生の" & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(JUGYO(xJup).strName) & "を追加しました" & vbCrLf
                    '//目的　科目１つのクラス同一時限科目を混合処理
                    If gintOPTMdbl = 1 OrElse gintOPTDbl = 1 Then
                        '１時限に１科目しか置けないクラス(同時決定　又は　最初から制約)-----------------------　
                        For jj = 1 To MJUGYO(XClass).numMAX
                            ' Day and hour are captured before the checks, so both grid checks
                            ' below use the original placement even after one of them zeroes it.
                            intDAY = MJUGYO(XClass).intDnum(jj)
                            intHR = MJUGYO(XClass).intHnum(jj)
                            If MJUGYO(XClass).intDnum(jj) > 0 AndAlso MJUGYO(XClass).intHnum(jj) > 0 Then
                                ' strWork is the label for clash messages: the subject name alone,
                                ' or the record name followed by the subject name in parentheses
                                ' when they differ; an empty record name also gives just the
                                ' subject name. Record 数学演習 with subject 数学 gives 数学演習(数学).
                                If Trim(MJUGYO(XClass).strName) <> "" Then
                                    If Trim(MJUGYO(XClass).strName) = Trim(Lesson(j).strName) Then
                                        strWork = Trim(Lesson(j).strName)
                                    Else
                                        '該当するブロック更新かけず
                                        strWork = Trim(MJUGYO(XClass).strName) & "(" & Trim(Lesson(j).strName) & ")"
                                    End If
                                Else
                                    strWork = Trim(Lesson(j).strName)
                                End If
                                ' Same gintOPTMdbl/gintOPTDbl decision as the Sentaku check, but
                                ' HOPT is lowered by 10 only above 19: 25 becomes 15, 19 stays.
                                If InClass2020(ii).DDHH(intDAY)(intHR).IntNumZero > 0 Then
                                    If gintOPTMdbl = 1 Then
                                        If gintOPTDbl = 1 Then
                                            NOKORIMsgFlg = 1
                                            KAKO_TXT = KAKO_TXT _
                                            & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                            & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                            MJUGYO(XClass).intDnum(jj) = 0
                                            MJUGYO(XClass).intHnum(jj) = 0
                                            If MJUGYO(XClass).intNKJH(jj).intHOPT > 19 Then MJUGYO(XClass).intNKJH(jj).intHOPT = MJUGYO(XClass).intNKJH(jj).intHOPT - 10
                                            JUGYO(xJup).intDnum(jj) = 0
                                            JUGYO(xJup).intHnum(jj) = 0
                                            If JUGYO(xJup).intNKJH(jj).intHOPT > 19 Then JUGYO(xJup).intNKJH(jj).intHOPT = JUGYO(xJup).intNKJH(jj).intHOPT - 10
                                        Else
                                            MessageBox.Show(mdi2020.Instance, Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複して配置されます",
                                                 "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            KAKO_TXT = KAKO_TXT _
                                            & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複しています" & vbCrLf
                                        End If
                                    End If
                                    If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                        KAKO_TXT = KAKO_TXT _
                                            & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                            & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                        MJUGYO(XClass).intDnum(jj) = 0
                                        MJUGYO(XClass).intHnum(jj) = 0
                                        If MJUGYO(XClass).intNKJH(jj).intHOPT > 19 Then MJUGYO(XClass).intNKJH(jj).intHOPT = MJUGYO(XClass).intNKJH(jj).intHOPT - 10
                                        JUGYO(xJup).intDnum(jj) = 0
                                        JUGYO(xJup).intHnum(jj) = 0
                                        If JUGYO(xJup).intNKJH(jj).intHOPT > 19 Then JUGYO(xJup).intNKJH(jj).intHOPT = JUGYO(xJup).intNKJH(jj).intHOPT - 10
                                    ElseIf gintOPTMdbl <> 1 Then
                                        KAKO_TXT = KAKO_TXT _
                                        & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(gstrDay(intDAY)) _
                                                    & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複しています" & vbCrLf
                                    End If
                                End If
                                ' Teacher check under the same rules; in the unplacing case with
                                ' both options on, NOKORIMsgFlg is set here as well.
                                If InTeach2020(k).DDHH(intDAY)(intHR).IntNumZero > 0 Then
                                    If gintOPTMdbl = 1 Then
                                        If gintOPTDbl = 1 Then
                                            KAKO_TXT = KAKO_TXT _
                                                & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                                & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                            NOKORIMsgFlg = 1
                                            MJUGYO(XClass).intDnum(jj) = 0
                                            MJUGYO(XClass).intHnum(jj) = 0
                                            If MJUGYO(XClass).intNKJH(jj).intHOPT > 19 Then MJUGYO(XClass).intNKJH(jj).intHOPT = MJUGYO(XClass).intNKJH(jj).intHOPT - 10
                                            JUGYO(xJup).intDnum(jj) = 0
                                            JUGYO(xJup).intHnum(jj) = 0
                                            If JUGYO(xJup).intNKJH(jj).intHOPT > 19 Then JUGYO(xJup).intNKJH(jj).intHOPT = JUGYO(xJup).intNKJH(jj).intHOPT - 10
                                        Else
                                            MessageBox.Show(mdi2020.Instance, Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複して配置されます",
                                                 "授業の重複配置", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            KAKO_TXT = KAKO_TXT _
                                            & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複しています" & vbCrLf
                                        End If
                                    End If
                                    If gintOPTDbl = 1 AndAlso gintOPTMdbl <> 1 Then
                                        KAKO_TXT = KAKO_TXT _
                                            & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                            & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複するので残り駒としました" & vbCrLf
                                        MJUGYO(XClass).intDnum(jj) = 0
                                        MJUGYO(XClass).intHnum(jj) = 0
                                        If MJUGYO(XClass).intNKJH(jj).intHOPT > 19 Then MJUGYO(XClass).intNKJH(jj).intHOPT = MJUGYO(XClass).intNKJH(jj).intHOPT - 10
                                        JUGYO(xJup).intDnum(jj) = 0
                                        JUGYO(xJup).intHnum(jj) = 0
                                        If JUGYO(xJup).intNKJH(jj).intHOPT > 19 Then JUGYO(xJup).intNKJH(jj).intHOPT = JUGYO(xJup).intNKJH(jj).intHOPT - 10
                                    ElseIf gintOPTMdbl <> 1 Then
                                        KAKO_TXT = KAKO_TXT _
                                        & Trim(Teach(k).strName) & "先生の" & Trim(gstrDay(intDAY)) _
                                                    & Trim(gstrHour(intHR)) & "に" & strWork & "がほかの授業と重複しています" & vbCrLf
                                    End If
                                End If
                            End If
                        Next
                    End If
                ElseIf XClass > 0 Then
                    ' For a matched record the log shows the merged teacher and class and the
                    ' matched entry's name.
                    ii = CShort(MJUGYO(XClass).CRLT(0).intC)
                    xx = CShort(MJUGYO(XClass).CRLT(0).intR)
                    j = CShort(MJUGYO(XClass).CRLT(0).intL)
                    k = CShort(MJUGYO(XClass).CRLT(0).intT)
                    KAKO_TXT = KAKO_TXT & "授業 " & Trim(Teach(k).strName) & "先生の" & Trim(Class_Renamed(ii).strName) & "クラスの" & Trim(JUGYO(xJup).strName) & "を見つけました" & vbCrLf
                End If
                ' Merged index kept in the staging record.
                MJUGYO(XClass).intNum = xJup

            Next
            KAKO_TXT = KAKO_TXT & vbCrLf
            fmLOG.Instance.Text1.Text = KAKO_TXT
            ' Slot 0 names and its member row are cleared after the section.
            MJUGYO(0).strName = ""
            MJUGYO(0).strName1 = ""
            MJUGYO(0).strName2 = ""
            MJUGYO(0).CRLT(0).intC = 0
            MJUGYO(0).CRLT(0).intR = 0
            MJUGYO(0).CRLT(0).intL = 0
            MJUGYO(0).CRLT(0).intT = 0

            iline += 1
            BUF_DAT = BUF_STR(iline).Split(New Char() {","c})
            ' The JUGYO block must be followed by a J-CLASS: row; this function parses nothing
            ' beyond that label.
            If BUF_DAT(0) <> "J-CLASS:" Then Err.Raise(1099)

            KAKO_TXT = KAKO_TXT & vbCrLf & "結合の処理を終わりました。名前をつけて保存してください" & vbCrLf
            fmLOG.Instance.Text1.Text = KAKO_TXT
            ' The caret is moved to the end so the final message is visible.
            fmLOG.Instance.Text1.SelectionStart = fmLOG.Instance.Text1.Text.Length
            fmLOG.Instance.Text1.ScrollToCaret()
            'LOGスクロールしない対応
            fmLOG.Instance.ResumeLayout(True)
            System.Windows.Forms.Application.DoEvents()
            ' Busy flag cleared on success; the jump to goee1 below skips the goee0 clear.
            iu = False
            GC.Collect()
        Catch ex As Exception
            ' Layout is resumed here too, since the failure can come after SuspendLayout.
            fmLOG.Instance.ResumeLayout(True)
            ' Err.Number holds the Err.Raise code for label errors, or the VB number mapped from
            ' the exception, such as 9 for an index past the end of BUF_STR or a record row with
            ' too few fields.
            e = CShort(Err.Number)
            MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。",
                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo goee0
        End Try
        ' Normal exit; goee0 is reached only from the Catch above.
        GoTo goee1
goee0:
        iu = False
goee1:
        ' Single return point for every exit after the busy check.
        Return e
    End Function

End Module
