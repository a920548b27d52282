' Parses a Shift_JIS, comma-separated timetable save file into the module-wide tables that the
' rest of the program works on. The whole file is read into memory and split into CRLF-delimited
' entries. A single cursor i then walks those entries, and every section advances it, so where
' each section starts depends on exactly how many entries the sections before it took. Section tag
' lines such as "CLASS:" raise error 1099 when they do not match, and the outer Catch turns error
' numbers into messages and the return value. Once parsing ends, derived state is rebuilt through
' AllSJ_PrepareAI, InitDayAndHour, sTanninSet and sJSSETALL.
Option Explicit On

Imports System.IO
Imports System.Text
Imports System
Imports System.Collections.Concurrent 'マルチスレッド対応コレクション用
Imports System.Runtime.InteropServices

Imports System.Collections.Generic 'Listを使用するために記載

Partial Public Module FileInOut2

    '■時間割ファイルの読み込み　戻り値はエラーコード
    Public Function funGetIdexFile(ByRef FileName As String) As Integer

        ' Loads a timetable file section by section, in a fixed order: header, school, term, days
        ' and hours, options, classes, rooms, lessons, teachers, joint lessons, single lessons,
        ' then per-slot placements. Returns 0 on success, 1 when a load is already running, 55
        ' when the file is missing or a retry is declined, or the VB error number.
        Dim k, i, j, m, o, s, x, y As Integer
        Dim strAa, strAb As String
        Dim aryBuff() As String
        Dim ary() As String
        ' ary2 is an Object array, so the split fields it holds go through runtime conversion and
        ' comparison (CInt, CShort, CStr, = "1") rather than typed String operations.
        Dim ary2() As Object

        ' Scratch buffer for display names in the SJYUGYO section. It is replaced by other arrays
        ' before each use, so its initial 49 characters limit nothing.
        Dim L_CHAR() As Char = New Char(48) {}                 'データ行読み込み領域
        ' Holds gstrOptReg as it stands after the first subSetOptReg call, so the value can be put
        ' back after the OPTION section sets it to "0" for a moment.
        Dim strReg As String                                    '得点データのレジストリ退避領域
        Dim strTemp As String = ""
        ' First receives the whole file text, which is then stripped of double quotes before being
        ' split into entries.
        Dim strJKState As String = ""

        ' Runs before the re-entry check, so it also happens on a call that returns at once.
        AI2020.LearningClear()       '教科の教員持ち数調整済み印初期化

        strJKState = ""
        funGetIdexFile = 1

        Dim fsi As StreamReader
        Dim bMaxOver As Boolean = False
        Dim strBadMojiCodeAdded As String = ""

        ' Re-entry guard: a second call while the flag is set leaves with the preset result and
        ' touches no table.
        If mflgFromFILE = True Then
            Exit Function
        End If

        mflgFromFILE = True

        ' Called before gstrOptReg is copied, so strReg holds the value this call leaves behind.
        Call subSetOptReg()

        strReg = gstrOptReg
        ' From here on the result stays 0 unless an error handler replaces it with 55 or an error
        ' number.
        funGetIdexFile = 0


' Every retry jumps back here and reopens and rereads the whole file from the start. The retrying
' handlers set mflgFromFILE to True again because the Catch clears it first.
RETRY:
        Try
            ' Byte-order-mark detection is off, so the text is always decoded as Shift_JIS
            ' whatever the file starts with.
            fsi = New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
            strJKState = fsi.ReadToEnd()
            fsi.Close()
            fsi.Dispose()

            ' Every double quote is removed before splitting, so quoted fields lose their quotes
            ' and a comma inside quotes still separates fields.
            strJKState = Replace(strJKState, """", "")
            ' Only CRLF ends an entry, and StringSplitOptions.None keeps empty entries. This
            ' matters because several sections contain lines that may be blank and the cursor
            ' counts them. A final CRLF yields one trailing empty entry.
            aryBuff = strJKState.Split(New String() {vbCrLf}, StringSplitOptions.None)
            GC.Collect()

        Catch ex As Exception
            mflgFromFILE = False
            ' fsi is still Nothing when the StreamReader constructor itself threw, as for a
            ' missing file.
            If fsi IsNot Nothing Then fsi.Dispose()
            ' File and directory not-found exceptions derive from IOException. These two tests
            ' must stay ahead of the IOException branch, or those cases would be handled as
            ' generic I/O errors with a retry prompt.
            If (TypeOf ex Is FileNotFoundException) Then
                gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                funGetIdexFile = 55
                Exit Function
            ElseIf (TypeOf ex Is DirectoryNotFoundException) Then
                ' On Yes the read is retried after TryNETDrive, whatever that call returns. On No
                ' the save-as default name is restored and 55 is returned.
                If MessageBox.Show(mdi2020.Instance, "フォルダが見つかりません。" & vbCrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                    If TryNETDrive(FileName) Then
                        GoTo RETRY
                    Else
                        'NetDriveに接続できなかった場合、エラーメッセージはすでに表示されているので、ここではメッセージの表示を省略
                        mflgFromFILE = True 'ファイルが正常に開けていないのでTrueに戻す
                        GoTo RETRY
                    End If
                Else
                    gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                    MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    funGetIdexFile = 55
                    Exit Function
                End If
            ElseIf (TypeOf ex Is IOException) Then
                ' Shows the exception text. Yes retries from RETRY; No returns 55 without
                ' restoring gstrDESTPATH.
                If MessageBox.Show(mdi2020.Instance, ex.Message.ToString & vbCrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                    mflgFromFILE = True
                    GoTo RETRY
                Else
                    funGetIdexFile = 55
                    Exit Function
                End If
            ElseIf (TypeOf ex Is UnauthorizedAccessException) Then
                '読み取り専用ファイル等
                funGetIdexFile = Err.Number
                gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                MessageBox.Show(mdi2020.Instance, ex.Message.ToString, "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            Else
                ' Remaining exceptions are classified by the Visual Basic error number that Err
                ' carries for them. Each case restores gstrDESTPATH, and the return value stays
                ' that number unless a retry resets it to 0.
                funGetIdexFile = Err.Number
                Select Case Err.Number
                    Case 61     '領域に空きがない
                        gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                        MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case 62     'データが壊れている
                        gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                        MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case 70     '書き込み禁止状態
                        gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                        ' Retry resets the result to 0 and re-takes the flag before jumping back.
                        ' Cancel returns the error number.
                        If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                            funGetIdexFile = 0
                            mflgFromFILE = True
                            GoTo RETRY
                        Else
                            Exit Function
                        End If
                    Case 68, 71 '※ドライブがない場合
                        gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                        ' Cancel falls through to the Exit Function after the Select, still
                        ' returning the error number.
                        If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Retry Then
                            funGetIdexFile = 0
                            mflgFromFILE = True
                            GoTo RETRY
                        Else
                        End If
                    Case Else
                        MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        'ファイル名を拡張子なしに戻す
                        gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
                End Select
                Exit Function
            End If
        End Try

        ' Every parse failure in this block lands in the outer Catch at the end of the function.
        ' That includes Err.Raise calls, conversion errors, and any index past the end of aryBuff
        ' or of a split line.
        Try
            ' Runs before any section is parsed.
            Call subInitTBL()

            'ヘッダーチェック
            i = 0
            j = 1
            ary = Split(aryBuff(i), ",")
            If Not ary Is Nothing Then
                ' An empty first field skips both the version check and GintFileState, which keeps
                ' its previous value.
                If ary(0) = "" Then
                    '初期化なし時のエラー表示が発生するため初期化したものや初期化CSVを読み込んだ時は、この分岐になる
                Else
                    ' Integer.TryParse writes 0 when it fails, so a non-numeric first field shows
                    ' no warning. The warning appears only when the number exceeds 2026, and
                    ' loading continues after it.
                    Integer.TryParse(ary(0), j)
                    If 2026 < j Then
                        MessageBox.Show(mdi2020.Instance, "ファイルの保存されたバージョンが違う可能性があります。" & vbCrLf _
                                        & "新しいバージョンの新機能の情報が失われる場合があります。", "警告", MessageBoxButtons.OK)
                    End If
                    ' The optional second header field becomes GintFileState; the value 2 makes
                    ' sJSswappFileOnly run near the end of the load.
                    If 1 < ary.Length Then Integer.TryParse(ary(1), GintFileState)
                End If
            End If
            ' This increment and the next one together pass over entry 1 unread, so the HEAD
            ' values come from entry 2.
            i += 1

            'HEAD情報の読み込み
            i += 1
            ary = Split(aryBuff(i), ",")
            i += 1

            ' The first HEAD field must equal 2000 numerically, or error 1098 is raised. Fields 3
            ' and 4 are parsed by CDate, so a missing or malformed value throws and ends the load
            ' through the outer Catch.
            If CDbl(ary(0)) <> 2000 Then Err.Raise(1098)
            gSavedDate = CDate(ary(3))
            gSavedTime = CDate(ary(4))

            'GAKKO情報の読み込み
            ary = Split(aryBuff(i), ",")
            i += 1
            ' The entry after the HEAD values must carry the "HEAD:" tag in its first field; the
            ' GAKKO values follow on the next entry.
            If ary(0) <> "HEAD:" Then Err.Raise(1099)
            ary = Split(aryBuff(i), ",")
            i += 1
            gstrGName = ary(6)
            ' Fields 0 to 5 fill gintGakkoAR(1) to gintGakkoAR(6), one index higher than the
            ' field, and field 6 is the name.
            For k = 0 To 5
                gintGakkoAR(k + 1) = CInt(ary(k))
            Next k
            '定義名をセット
            For k = 0 To 5
                If gintGakkoAR(k + 1) > 0 Then
                    GintGakkoFLG = CShort(k + 1)
                    Exit For
                End If
            Next k

            '学期情報の読み込み
            ary = Split(aryBuff(i), ",")
            i += 1
            gstrJName = ary(0)

            gintHiruyasumi = CInt(ary(1))

            ' The settings are set to Nothing and RefreshTenatblV_Shitei is called before any
            ' saved settings from the file are applied.
            TenatblV_Shitei = Nothing
            RefreshTenatblV_Shitei()

            ' Only a term line with at least four fields carries saved settings. The count in
            ' field 2 falls back to 4 when it is not a number or is below 4, so 7 stays 7 while 2
            ' or "abc" becomes 4.
            If (ary.Length > 3) Then
                '複数の指定情報の設定をファイルから読み込む
                If Not Int32.TryParse(ary(2), GIntMaximum_tblVShitei) _
                  OrElse GIntMaximum_tblVShitei < 4 Then GIntMaximum_tblVShitei = 4
                ' A failure while applying the saved string is ignored, and loading continues with
                ' whatever settings the call left.
                Try
                    TenatblV_Shitei_SetFromSavedString(ary(3))
                Catch ex As Exception
                    '何もしない
                End Try
            Else
                '複数の指定情報の設定がファイルに無い
                GIntMaximum_tblVShitei = 4
                ' Without saved settings, the three arrays are resized to indices 0 to 4, keeping
                ' existing entries, and entries 1 to 4 get numbered default names.
                ReDim Preserve TenatblV_Shitei(GIntMaximum_tblVShitei)
                ReDim Preserve Str_TenatblV_Shitei_Name(GIntMaximum_tblVShitei)
                ReDim Preserve Size_TenatblV_Shitei(GIntMaximum_tblVShitei)
                For j = 1 To GIntMaximum_tblVShitei
                    Str_TenatblV_Shitei_Name(j) = "指定情報一覧設定" & j.ToString
                Next j
            End If

            ary = Split(aryBuff(i), ",")
            i += 1
            ' Field 0 is the day count and the remaining fields are day names copied into gstrDay
            ' from index 1. For "5,a,b,c,d,e", gintDay is 5 and gstrDay(1) to gstrDay(5) are
            ' filled. The array is only enlarged when the count exceeds 14.
            gintDay = CInt(ary(0))

            If gintDay > 14 Then ReDim Preserve gstrDay(gintDay)

            Array.Copy(ary.Clone, 1, gstrDay, 1, ary.Length - 1)
            ary = Split(aryBuff(i), ",")
            i += 1
            ' Hours use the same layout, with gstrHour enlarged only above 16.
            gintHour = CInt(ary(0))
            If gintHour > 16 Then ReDim Preserve gstrHour(gintHour)

            Array.Copy(ary.Clone, 1, gstrHour, 1, ary.Length - 1)
            ' The whole raw entry, not a split field, goes to fstriNMExpand for gintKihon.
            gintKihon = fstriNMExpand(aryBuff(i))
            i += 1

            ary = Split(aryBuff(i), ",")
            i += 1
            ' The first field of this entry is kept in strAa and only checked against "OPTION:"
            ' after the next two entries have been consumed, so a wrong tag is reported only then.
            strAa = ary(0)

            '在籍内クラス行抽出(名称：strKZKClass)
            ary = Split(aryBuff(i), ",")
            If IsNothing(ary) = False Then
                If ary.Length > 0 Then
                    GSTRLHRname = ary(0)
                    ' With at least five fields, field 1 is the on/off value and the later fields
                    ' are colon-separated lists. Five fields supply three lists, and the last two
                    ' constructor arguments are Nothing; seven or more fields supply all five.
                    If ary.Length >= 5 Then
                        Integer.TryParse(ary(1), Gint_OPT_DAYS_ONOFF)

                        If ary.Length = 5 Then
                            CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF(ary(2).Split(":"c), ary(3).Split(":"c), ary(4).Split(":"c), Nothing, Nothing)
                        ElseIf ary.Length >= 7 Then
                            CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF(ary(2).Split(":"c), ary(3).Split(":"c), ary(4).Split(":"c), ary(5).Split(":"c), ary(6).Split(":"c))
                        End If
                    Else
                        'オプションの項目が指定されていない場合
                        Gint_OPT_DAYS_ONOFF = 0
                        CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF
                    End If
                Else
                    Gint_OPT_DAYS_ONOFF = 0
                    CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF
                End If
            Else
                Gint_OPT_DAYS_ONOFF = 0
                CLOPT_DAYS_ONOFF = New CL_OPT_DAYS_ONOFF
            End If

            i += 1

            '優先順位の読み込み　--- OPTAfterCL,TEの初期化
            ary = Split(aryBuff(i), ",")
            gintOPTAfterCLMAX = 0   'OPTAfterCLMAXの初期化
            gintOPTAfterTEMAX = 0   'OPTAfterTEMAXの初期化
            ' Both dictionaries are replaced by new empty ones here and are not filled anywhere in
            ' this function.
            OPTAfterCL_ABdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))()    'OPTAfterCL_ABdictLL
            OPTBeforeCL_ABdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))()    'OPTBeforeCL_ABdictLL
            ' Each list starts with 101 columns. Counters are incremented before storing, so
            ' column 0 stays unused and the first group goes to column 1.
            ReDim gintOPTAfterCLs(3, 100)
            ReDim gintOPTAfterTEs(3, 100)

            For k = 0 To ary.Length - 1
                ' For the field "1:3:5:0", column n of gintOPTAfterCLs receives 1, 3, 5 and 0 in
                ' rows 0 to 3. A group with fewer than four parts throws and ends the load.
                ary2 = ary(k).Split(":"c)
                'CLの優先評価保存順
                If ary2(0) = "1" OrElse ary2(0) = "-1" Then
                    gintOPTAfterCLMAX += 1
                    ' ReDim Preserve may only change the last dimension, so past 100 entries the
                    ' list grows by one column per group.
                    If gintOPTAfterCLMAX > 100 Then ReDim Preserve gintOPTAfterCLs(3, gintOPTAfterCLMAX)
                    For j = 0 To 3
                        gintOPTAfterCLs(j, gintOPTAfterCLMAX) = CType(ary2(j), Integer)
                    Next j
                    'TEの優先評価保存順
                ElseIf ary2(0) = "2" OrElse ary2(0) = "-2" Then
                    gintOPTAfterTEMAX += 1
                    If gintOPTAfterTEMAX > 100 Then ReDim Preserve gintOPTAfterTEs(3, gintOPTAfterTEMAX)
                    For j = 0 To 3
                        gintOPTAfterTEs(j, gintOPTAfterTEMAX) = CType(ary2(j), Integer)
                    Next j
                End If
            Next

            'OPTION情報
            i += 1
            ' The tag saved earlier in strAa is checked here.
            If strAa <> "OPTION:" Then Err.Raise(1099)
            ary = Split(aryBuff(i), ",")
            i += 1
            ' gintOPTKamMAX is the last row index, so gintOPTKamMAX + 1 entries follow, each with
            ' four integers; a value of 2 consumes three entries.
            gintOPTKamMAX = CInt(ary(0))
            For j = 0 To gintOPTKamMAX
                ary2 = aryBuff(i).Split(","c)
                For k = 0 To 3
                    gintOPTKam(k, j) = CInt(ary2(k))
                Next k
                i += 1
            Next j
            ' Fields 0 to 8 must be present. Fields 9 and 10 are read as a pair when the line has
            ' more than nine fields, and fields 12 to 14 default to 0 when absent. A line with
            ' nine fields or fewer leaves every value from gintONAJIJS onward untouched.
            ary2 = aryBuff(i).Split(","c)
            'これ以降は順番を保ちながら項目追加
            gintSIKO = CInt(ary2(0))                        '志向の重み
            gintABC = CInt(ary2(1))                         'ABクラスの重み
            gintONAJI = CInt(ary2(2))                       '同時進行の重み
            gintOPTMAX = CInt(ary2(3))                      '最適化の強さ
            gintOPTREN = CInt(ary2(4))                      '何回以上で連続と認めるか
            gintOPTGOZEN = CInt(ary2(5))                    '午前　連続最大
            gintOPTYOKO = CInt(ary2(6))                     '横割30時間条件評価
            gintOPT1JKN = CInt(ary2(7))                     '1時限目は第2・4一斉同時に授業の重み
            gintOPT1JKI = CInt(ary2(8))                     '1時限目は第2・4一斉同時に希望の重み
            If ary2.Length > 9 Then
                gintONAJIJS = CInt(ary2(9))
                gintONAJIJSEN = CInt(ary2(10))
                If ary2.Length > 11 Then
                    gintNoTndm = CInt(ary2(11))
                End If
                If ary2.Length > 12 Then
                    GintNoOverHiruyasumi = CInt(ary2(12))       '前後のコマ等についてAB日設定を使用する
                Else
                    GintNoOverHiruyasumi = 0       '前後のコマ等についてAB日設定を使用しない
                End If
                If ary2.Length > 13 Then
                    GintAfter_CLAB = CInt(ary2(13))       '後優先時クラスAB使用
                Else
                    GintAfter_CLAB = 0                    '後優先時クラスAB未使用
                End If
                If ary2.Length > 14 Then
                    GintAfter_TEAB = CInt(ary2(14))       '後優先時教員AB使用
                Else
                    GintAfter_TEAB = 0                    '後優先時教員AB未使用
                End If
            End If

            ' Runs only after both the day option object and the weight values have been set.
            If CLOPT_DAYS_ONOFF IsNot Nothing Then
                CLOPT_DAYS_ONOFF.Fix_MAX_REN()
            End If

            i += 1
            ary = aryBuff(i).Split(","c)
            ' Field 0 is held in y and applied to gintOBIFLG only after the next entry is read.
            y = CInt(ary(0))                               'OBIFLGに代入
            gintOPTRENBRK = CInt(ary(1))
            gintTeachMASK = CInt(ary(2))
            ' A gintOPTYOKO above 1 carries a flag offset by 100. A value of 101 sets gintTCLSRen
            ' to 1 and leaves gintOPTYOKO at 1, while 0 or 1 sets gintTCLSRen to 0 and keeps the
            ' value.
            If gintOPTYOKO > 1 Then '30時間指定があればYOKOに代入
                gintTCLSRen = 1
                gintOPTYOKO = gintOPTYOKO - 100
            Else
                gintTCLSRen = 0
            End If
            gintMASK = fstriNMExpand(ary(3))
            i += 1

            ary = aryBuff(i).Split(","c)
            gintAutoNUM = CInt(ary(0))        'A20031104
            gintLCNT = CInt(ary(1))
            gintTEIANColor = CInt(ary(2))
            gintJColorFlg = CInt(ary(3))
            ' gintLSPCNT is read only when a fifth field exists; otherwise it keeps its previous
            ' value.
            If ary.Length > 4 Then gintLSPCNT = CInt(ary(4))
            ' A saved 0 does not store 0 but makes the current value negative with the same
            ' magnitude, so 3 becomes -3 and -3 stays -3. Any other value replaces it.
            If y = 0 Then
                'OBIも含めてOFFの場合B20030430
                gintOBIFLG = -Math.Abs(gintOBIFLG)
            Else
                gintOBIFLG = y
            End If
            ' gstrOptReg is "0" only for this subSetOptReg call. It is then restored to the value
            ' saved before the file was opened, and subGetOptReg runs with that restored value.
            gstrOptReg = "0"
            Call subSetOptReg()
            gstrOptReg = strReg
            Call subGetOptReg()

            ' CLASS情報
            i += 1
            ary = aryBuff(i).Split(","c)
            strAa = ary(0)
            ' The count is converted before the tag is checked, so a wrong entry without a numeric
            ' second field fails with a conversion error instead of 1099.
            gintClass = CInt(ary(1))

            If strAa <> "CLASS:" Then Err.Raise(1099)
            ' The table is resized to indices 0 to count + 1, and records 0 to count are read, so
            ' the file supplies one more record than the count.
            ReDim Preserve Class_Renamed(gintClass + 1)
            FixClass(Class_Renamed)

            ' Each class record spans five entries: names and school, print settings, lock and
            ' options, an optional colour line that may be blank, and a fifth entry the cursor
            ' passes over unread.
            For k = 0 To gintClass
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Class_Renamed(k).intNum = CInt(ary2(0))            'Ａインデックスクラス
                Class_Renamed(k).strName = CStr(ary2(1))           '名称
                Class_Renamed(k).strName1 = CStr(ary2(2))          '名称
                Class_Renamed(k).strName2 = CStr(ary2(3))          '名称
                strTemp = CStr(ary2(4))
                ' A sixth field gives intSchool directly; lines without it derive intSchool from
                ' field 4 through GakkoFLG_to_Int.
                If ary2.Length > 5 Then
                    Class_Renamed(k).intSchool = CShort(ary2(5))              'GakkoFLGの情報
                Else
                    If strTemp IsNot Nothing Then
                        Class_Renamed(k).intSchool = GakkoFLG_to_Int(strTemp)   'ない時はGakkoFLGの情報strTempより生成
                    End If
                End If
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Class_Renamed(k).intRoom = CInt(ary2(0))           '指定階
                Class_Renamed(k).intLEN = CInt(ary2(1))            '時間割出力文字数
                Class_Renamed(k).strZoku1 = CStr(ary2(2))          '印刷出力項目１
                Class_Renamed(k).strZoku2 = CStr(ary2(3))          '印刷出力項目２
                Class_Renamed(k).strZoku3 = CStr(ary2(4))        '担任クラス名1
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Class_Renamed(k).iLock = CInt(ary2(0))             '制約条件
                Class_Renamed(k).strZoku4 = ""        '担任クラス名2
                Class_Renamed(k).iOPT = fstriNMExpand(ary2(1))     '個別の優先順位
                ' ilColorJunCONV receives iOPT with lngColor and intPRTJun, and the colour flag
                ' check after the loop relies on lngColor.
                ilColorJunCONV(Class_Renamed(k).iOPT, Class_Renamed(k).lngColor, Class_Renamed(k).intPRTJun)
                ' A value of 2 in row 0, column 7 of the expanded options sets optMASK to 1; any
                ' other value gives 0.
                If Class_Renamed(k).iOPT.iNM(0, 7) = 2 Then
                    '優先（学期）
                    Class_Renamed(k).optMASK = 1
                Else
                    Class_Renamed(k).optMASK = 0
                End If
                i += 1
                ' A blank fourth entry leaves intSpecialP as FixClass set it.
                If aryBuff(i) = "" Then
                Else
                    ary2 = aryBuff(i).Split(","c)     '色情報
                    If ary2(0) IsNot Nothing Then
                        Class_Renamed(k).intSpecialP = CInt(ary2(0))     '色情報
                    End If
                End If
                i += 1
            Next k
            ' Only record 0's colour decides gintCColorFlg.
            If Class_Renamed(0).lngColor > 0 Then
                gintCColorFlg = 1
            Else
                gintCColorFlg = 0
            End If
            ' Record 0 is parsed like the others, but its names are blanked, matching the range
            ' checks below that treat index 0 as no entry.
            Class_Renamed(0).strName = ""
            Class_Renamed(0).strName1 = ""
            Class_Renamed(0).strName2 = ""

            ' ROOM情報
            i += 1
            ary = aryBuff(i).Split(","c)
            gintRoom = CInt(ary(1))

            ' Same count-then-tag order as the class section, and room records use the same
            ' five-entry layout.
            If ary(0) <> "ROOM:" Then Err.Raise(1099)
            ReDim Preserve Room(gintRoom + 1)
            FixClass(Room)

            For k = 0 To gintRoom
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Room(k).intNum = CInt(ary2(0))            'Ａインデックスクラス
                Room(k).strName = CStr(ary2(1))           '名称
                Room(k).strName1 = CStr(ary2(2))          '名称
                Room(k).strName2 = CStr(ary2(3))          '名称
                strTemp = CStr(ary2(4))
                If ary2.Length > 5 Then
                    Room(k).intSchool = CShort(ary2(5))              'GakkoFLGの情報
                Else
                    If strTemp IsNot Nothing Then
                        Room(k).intSchool = GakkoFLG_to_Int(strTemp)   'ない時はGakkoFLGの情報strTempより生成
                    End If
                End If
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Room(k).intRoom = CInt(ary2(0))           '指定階
                Room(k).intLEN = CInt(ary2(1))            '時間割出力文字数
                Room(k).strZoku1 = CStr(ary2(2))          '印刷出力項目１
                Room(k).strZoku2 = CStr(ary2(3))          '印刷出力項目２
                Room(k).strZoku3 = CStr(ary2(4))          '印刷出力項目３
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Room(k).iLock = CInt(ary2(0))             '制約条件
                Room(k).strZoku4 = ""
                Room(k).iOPT = fstriNMExpand(ary2(1))     '個別の優先順位
                ilColorJunCONV(Room(k).iOPT, Room(k).lngColor, Room(k).intPRTJun)
                i += 1

                If aryBuff(i) = "" Then
                Else
                    ary2 = aryBuff(i).Split(","c)     '色情報
                    If ary2(0) IsNot Nothing Then
                        Room(k).intSpecialP = CInt(ary2(0))     '色情報
                        ' The four per-room limits are read only when the colour line has more
                        ' than four fields; otherwise they keep the values FixClass set.
                        If ary2.Length > 4 Then
                            Room(k).intNoGakkouRenzoku = CInt(ary2(1))
                            Room(k).intNoGakunenRenzoku = CInt(ary2(2))
                            Room(k).intRNoGakkouTime = CInt(ary2(3))
                            Room(k).intRNoGakunenTime = CInt(ary2(4))
                        End If
                    End If
                End If

                i += 1
            Next k
            If Room(0).lngColor > 0 Then
                gintRColorFlg = 1
            Else
                gintRColorFlg = 0
            End If
            Room(0).strName = ""
            Room(0).strName1 = ""
            Room(0).strName2 = ""
            ' Record 0's output length depends on gSPFlg2 here, while the teacher table uses
            ' gSPFlg.
            If gSPFlg2 > 0 Then
                Room(0).intLEN = 20
            Else
                Room(0).intLEN = 1
            End If

            ' LESSON情報
            i += 1
            ary2 = aryBuff(i).Split(","c)
            gintLesson = CInt(ary2(1))

            If ary2(0) <> "LESSON:" Then Err.Raise(1099)
            ' The lesson table is created anew instead of resized with Preserve, so no earlier
            ' lesson entry survives into FixLesson.
            Lesson = New tblLesson(gintLesson + 1) {}
            FixLesson(Lesson)
            For k = 0 To gintLesson
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Lesson(k).intNum = CInt(ary2(0))          'Ａインデックス　教科
                Lesson(k).strName = CStr(ary2(1))           '名称
                Lesson(k).strName1 = CStr(ary2(2))           '名称1
                Lesson(k).strName2 = CStr(ary2(3))           '名称
                If ary2.Length > 5 Then
                    Lesson(k).intSchool = CShort(ary2(5))                  'GakkoFLGの情報
                Else
                    If ary2(4) IsNot Nothing Then Lesson(k).intSchool = GakkoFLG_to_Int(CStr(ary2(4)))   'ない時はGakkoFLGの情報(ary2(4))より生成
                End If
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Lesson(k).intRoom = CInt(ary2(0))         '指定階 ←避難訓練での人数
                Lesson(k).intLEN = CInt(ary2(1))          '時間割出力文字数
                Lesson(k).strZoku1 = CStr(ary2(2))        '印刷出力項目１
                Lesson(k).strZoku2 = CStr(ary2(3))        '印刷出力項目２
                Lesson(k).strZoku3 = CStr(ary2(4))        '印刷出力項目３
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Lesson(k).iLock = CInt(ary2(0))           '制約条件　情報色情報
                ' Depends on the room section having been read first. Only an index above gintRoom
                ' is reset; a negative one is kept.
                If Lesson(k).intRoom > gintRoom Then Lesson(k).intRoom = 0      '指定が範囲外の場合は、なしにする
                Lesson(k).iOPT = fstriNMExpand(ary2(1))   '個別の優先順位
                ilColorJunCONV(Lesson(k).iOPT, Lesson(k).lngColor, Lesson(k).intPRTJun)
                Lesson(k).intNOCount = Lesson(k).iOPT.iNM(0, 8)        'Ｇカウント （0:設定なし.1:高校か一致.2:中学か一致.3:小学か一致. ＡＢ日を分けるならI情報を加える
                ' Several options are stored one higher than the flags they set. For int2PDay a
                ' stored 2 gives 1 and a stored 1 gives 0, while 0 or 3 fall outside 0 to 1 and
                ' are reset to 0. int2DayRun and int2NoAFTN follow the same rule.
                Lesson(k).int2PDay = Lesson(k).iOPT.iNM(0, 7) - 1   '午前固定の有無
                If Lesson(k).int2PDay < 0 Or Lesson(k).int2PDay > 1 Then Lesson(k).int2PDay = 0
                Lesson(k).int2DayRun = Lesson(k).iOPT.iNM(0, 6) - 1   '毎日空けるの有無
                If Lesson(k).int2DayRun < 0 Or Lesson(k).int2DayRun > 1 Then Lesson(k).int2DayRun = 0
                If Lesson(k).iOPT.iNM(0, 5) = 2 Then    '優先（学期）
                    Lesson(k).optMASK = 1
                Else
                    Lesson(k).optMASK = 0
                End If
                Lesson(k).int2NoAFTN = Lesson(k).iOPT.iNM(0, 4) - 1   '午後行わないの有無
                If Lesson(k).int2NoAFTN < 0 Or Lesson(k).int2NoAFTN > 1 Then Lesson(k).int2NoAFTN = 0
                i += 1
                ary2 = aryBuff(i).Split(","c)
                ' Fields of the fourth entry are optional in steps: three or more add intCareAFTN
                ' and int2PDEach, four or more add intSpecialP, and six or more add int2PDState
                ' and int2DayOnly2.
                If ary2(0) IsNot Nothing Then
                    Lesson(k).int2DayWKEND = CInt(ary2(0))
                    If ary2.Length > 2 Then
                        Lesson(k).intCareAFTN = CInt(ary2(1))  'Ｇカウント （0:設定なし.1:高校か一致.2:中学か一致.3:小学か一致. ＡＢ日を分けるならI情報を
                        Lesson(k).int2PDEach = CInt(ary2(2))  '１日空けるか１クラス１日１回の制約
                        If ary2.Length > 3 Then
                            Lesson(k).intSpecialP = CInt(ary2(3))  '特定曜日指定有り
                            If ary2.Length > 5 Then
                                Lesson(k).int2PDState = CInt(ary2(4))  '１日空けるか１ユニットで１日１回の制約
                                Lesson(k).int2DayOnly2 = CInt(ary2(5))  '１日空けるか１ユニットで１日１回の制約
                            Else
                                ' Without saved values, a lesson with int2DayRun set gets
                                ' int2DayOnly2 = 1, and one with int2PDay set gets int2PDState =
                                ' 2. A five-field line ends up here, and its field 4 is not read.
                                If Lesson(k).int2DayRun > 0 Then
                                    Lesson(k).int2DayOnly2 = 1
                                End If
                                If Lesson(k).int2PDay > 0 Then
                                    Lesson(k).int2PDState = 2
                                End If
                            End If
                        End If
                    Else
                        ' Lines with one or two fields copy int2NoAFTN into intCareAFTN.
                        Lesson(k).intCareAFTN = Lesson(k).int2NoAFTN
                    End If
                End If
                i += 1
            Next k
            If Lesson(0).lngColor > 0 Then
                gintLColorFlg = 1
            Else
                gintLColorFlg = 0
            End If
            Lesson(0).strName = ""
            Lesson(0).strName1 = ""
            Lesson(0).strName2 = ""

            ' TEACH情報
            i += 1
            ary2 = aryBuff(i).Split(","c)
            gintTeach = CInt(ary2(1))

            If ary2(0) <> "TEACH:" Then Err.Raise(1099)
            ReDim Preserve Teach(gintTeach + 1)
            FixTeach(Teach)
            For k = 0 To gintTeach
                ' Teacher records also span five entries, the fifth unread, and the second entry
                ' needs at least eleven fields.
                i += 1              '1
                ary2 = aryBuff(i).Split(","c)
                Teach(k).intNum = CInt(ary2(0))           'Ａインデックス　教員
                Teach(k).strName = CStr(ary2(1))            '名称
                Teach(k).strName1 = CStr(ary2(2))            '名称
                Teach(k).strName2 = CStr(ary2(3))            '名称
                If ary2.Length > 5 Then
                    Teach(k).intSchool = CInt(ary2(5))                   'GakkoFLGの情報
                Else
                    If ary2(4) IsNot Nothing Then Teach(k).intSchool = GakkoFLG_to_Int(CStr(ary2(4)))   'ない時はGakkoFLGの情報より生成
                End If
                i += 1              '2
                ary2 = aryBuff(i).Split(","c)
                Teach(k).intRoom = CInt(ary2(0))          '指定階
                Teach(k).intLEN = CInt(ary2(1))           '時間割出力文字数
                Teach(k).strZoku1 = CStr(ary2(2))         '印刷出力項目１
                Teach(k).strZoku2 = CStr(ary2(3))         '印刷出力項目２
                Teach(k).strZoku3 = CStr(ary2(4))         '印刷出力項目３
                Teach(k).strZoku4 = CStr(ary2(5))         '印刷出力項目４
                Teach(k).strZoku5 = CStr(ary2(6))         '印刷出力項目５
                strAa = CStr(ary2(7))
                Teach(k).opt1JKN = 0                       '以前のデータについて初期化
                Teach(k).strZoku6 = ""
                Teach(k).opt1JKN = CInt(ary2(7))           '一日空けるを当該学期のみに（F1）　
                Teach(k).optONAJ = CInt(ary2(8))           '一日空けるに加え　　第2第4連続しない（F2）
                Teach(k).optNJKN = CInt(ary2(9))           '4,5,6時間目にした場合教科は連続になる
                Teach(k).strZoku6 = CStr(ary2(10))         '分割の左と右をつなげるか
                i += 1              '3
                ary2 = aryBuff(i).Split(","c)
                Teach(k).optRENZOK = CInt(ary2(0))        '最大連続数
                Teach(k).optMAX = CInt(ary2(1))           '優先（平均45分指定・連続数）
                Teach(k).optMASK = CInt(ary2(2))          '内部マスク
                Teach(k).iLock = CInt(ary2(3))            '内部マスク
                Teach(k).iOPT = fstriNMExpand(ary2(4))    '個別の優先順位
                ' An output length of 0 is raised to 1.
                If Teach(k).intLEN = 0 Then Teach(k).intLEN = 1
                ' The teacher's intRoom is checked against gintClass, not gintRoom, so it holds a
                ' class index. Values outside 1 to gintClass clear it together with strZoku3.
                If Teach(k).intRoom > gintClass Or Teach(k).intRoom <= 0 Then
                    '担任指定が範囲外の場合は、なしにする
                    Teach(k).intRoom = 0
                    Teach(k).strZoku3 = ""
                End If
                ilColorJunCONV(Teach(k).iOPT, Teach(k).lngColor, Teach(k).intPRTJun)
                i += 1              '4
                ary2 = aryBuff(i).Split(","c)
                Teach(k).optRENs = CShort(ary2(0))      '最大連続しないコマ数
                Teach(k).optRENBRK = CShort(ary2(1))      '連続下限するコマ数
                Teach(k).opt1JKin = CShort(ary2(2))      '一日空ける制約根拠情報
                Teach(k).optGOZEN = CShort(ary2(3))      '午前　連続最大
                Teach(k).optTCLSRen = CShort(ary2(4))      '午前　連続最大
                '20170510ADD-clsTEACH.vb項目名変更
                If ary2.Length > 5 Then
                    Teach(k).optSameGakunen = CShort(ary2(5))      '多学年一コマ　
                    If ary2.Length > 6 Then
                        Teach(k).optSameSchoolREN = CShort(ary2(6))      '2連続を同一校舎にする　
                        If ary2.Length > 7 Then
                            Teach(k).optNoSameSchoolPDay = CShort(ary2(7))      ''2連続を同一校舎にする　
                            If ary2.Length > 10 Then
                                Teach(k).optMAXAM = CInt(ary2(8))      '優先（平均午前指定Avec）　
                                Teach(k).optMAXPM = CInt(ary2(9))      '優先（平均午後指定Avec）　
                                Teach(k).optMAXKousoku = CInt(ary2(10))      '優先（拘束上限時間Avec）　
                                If ary2.Length > 11 Then Teach(k).optMAXKousokuHiruyasumi = CInt(ary2(11))      '優先（拘束上限時の昼休込はFalse　
                            End If
                        End If
                    End If
                End If

                i += 1              '5
            Next k
            If Teach(0).lngColor > 0 Then
                gintTColorFlg = 1
            Else
                gintTColorFlg = 0
            End If
            Teach(0).strName = ""
            Teach(0).strName1 = ""
            Teach(0).strName2 = ""
            If gSPFlg > 0 Then
                Teach(0).intLEN = 20
            Else
                Teach(0).intLEN = 1
            End If

            'SJYUGYO情報
            i += 1
            ary2 = aryBuff(i).Split(","c)
            gintSJyugyo = CInt(ary2(1))

            ' Sentaku records vary in length: names, lock and options, an item count, three
            ' entries per CRLT item, a count line, a state line, one entry passed over, then one
            ' entry per placement.
            If ary2(0) <> "SJYUGYO:" Then Err.Raise(1099)
            ReDim Preserve Sentaku(gintSJyugyo + 1)
            InitTbGOUDO(Sentaku)
            For k = 0 To gintSJyugyo    '0は該当なし
                ' m becomes 1 when an item has an out-of-range id, and it then clears every
                ' placement of this record.
                m = 0                   'エラーフラグの初期化
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Sentaku(k).intNum = CInt(ary2(0))        '授業項目インデックス
                Sentaku(k).strName = CStr(ary2(1))       '名称
                Sentaku(k).strName1 = CStr(ary2(2))       '名称
                Sentaku(k).strName2 = CStr(ary2(3))       '名称1
                ' Empty short names fall back to strName.
                If Trim(Sentaku(k).strName1) = "" Then Sentaku(k).strName1 = Sentaku(k).strName
                If Trim(Sentaku(k).strName2) = "" Then Sentaku(k).strName2 = Sentaku(k).strName
                i += 1
                ary2 = aryBuff(i).Split(","c)
                Sentaku(k).iLock = CInt(ary2(0))    '制約条件
                ' iOPT receives a clone of the parsed iNM array, so the record does not share the
                ' array returned by fstriNMExpand.
                Sentaku(k).iOPT = CType(fstriNMExpand(ary2(1)).iNM.Clone(), Integer(,)) '入力された制約条件

                i += 1
                ' The value is the last CRLT index, so intCRLTMAX + 1 items follow, and item 0
                ' supplies only the record's display names.
                Sentaku(k).intCRLTMAX = CInt(aryBuff(i))   'CRLTの最大値
                For j = 0 To Sentaku(k).intCRLTMAX      '入力された教員データ
                    ' Items above 50 still occupy three entries each, which are passed over
                    ' unread; intCRLTMAX is capped at 50 after the loop.
                    If j > 50 Then
                        i += 3
                    Else
                        L_CHAR = "                 ".ToCharArray 'データの初期化
                        i += 1
                        '------------------------------------------------------------
                        ary2 = aryBuff(i).Split(","c)
                        Sentaku(k).CRLT(j).intC = CInt(ary2(0))   'CRLTのCLASS
                        Sentaku(k).CRLT(j).intL = CInt(ary2(1))   'CRLTのLESSON
                        Sentaku(k).CRLT(j).intR = CInt(ary2(2))   'CRLTのROOM
                        Sentaku(k).CRLT(j).intT = CInt(ary2(3))   'CRLTのTEACH
                        Sentaku(k).CRLT(j).intG = CInt(ary2(4))   'CRLTのTEACH
                        i += 1
                        '------------------------------------------------------------
                        ary2 = aryBuff(i).Split(","c)
                        ' The flag text is padded to at least 33 characters with NUL characters
                        ' turned into spaces, and ReDim Preserve then cuts longer values to 33.
                        ' For example, "ABC" gives ABC followed by 30 spaces.
                        Sentaku(k).CRLT(j).jFlg = CStr(ary2(0)).PadRight(33).Replace(vbNullChar, " ").ToCharArray
                        If Sentaku(k).CRLT(j).jFlg Is Nothing Then
                            Sentaku(k).CRLT(j).jFlg = New Char(32) {}
                        Else
                            If Sentaku(k).CRLT(j).jFlg.Length <> 33 Then
                                ReDim Preserve Sentaku(k).CRLT(j).jFlg(32)  '初期化
                            End If
                        End If
                        i += 1
                        '------------------------------------------------------------
                        ary2 = aryBuff(i).Split(","c)
                        ' For items from 1 on, every id outside 1 to its table's count is reset to
                        ' 0. Bad class and lesson ids always set m; a bad room sets it only when
                        ' gSPFlg2 is 0 or less, and a bad teacher only when gSPFlg is 0 or less.
                        If j > 0 Then
                            If Sentaku(k).CRLT(j).intC > gintClass Or Sentaku(k).CRLT(j).intC <= 0 Then
                                Sentaku(k).CRLT(j).intC = 0
                                m = 1
                            End If
                            If Sentaku(k).CRLT(j).intR > gintRoom Or Sentaku(k).CRLT(j).intR <= 0 Then
                                Sentaku(k).CRLT(j).intR = 0
                                If gSPFlg2 <= 0 Then m = 1
                            End If
                            If Sentaku(k).CRLT(j).intL > gintLesson Or Sentaku(k).CRLT(j).intL <= 0 Then
                                Sentaku(k).CRLT(j).intL = 0
                                m = 1
                            End If
                            If Sentaku(k).CRLT(j).intT > gintTeach Or Sentaku(k).CRLT(j).intT <= 0 Then
                                Sentaku(k).CRLT(j).intT = 0
                                If gSPFlg <= 0 Then m = 1
                            End If
                            ' A third entry with exactly three fields supplies three names, with
                            ' empty ones falling back to JName. Any other shape is taken whole and
                            ' becomes all three names: cut or padded to 51 characters, trimmed,
                            ' commas replaced by "・", then passed through fstrCRcut. So "Math,A"
                            ' turns into "Math・A".
                            If ary2 IsNot Nothing AndAlso ary2.Length = 3 Then
                                Sentaku(k).JName(j) = CStr(ary2(0))           '教科項目表示名称
                                Sentaku(k).JName1(j) = CStr(ary2(1))           '教科項目表示名称
                                If Trim(Sentaku(k).JName1(j)) = "" Then Sentaku(k).JName1(j) = Sentaku(k).JName(j)
                                Sentaku(k).JName2(j) = CStr(ary2(2))           '教科項目表示名称
                                If Trim(Sentaku(k).JName2(j)) = "" Then Sentaku(k).JName2(j) = Sentaku(k).JName(j)
                            Else
                                L_CHAR = aryBuff(i).ToCharArray                'データの初期化
                                ReDim Preserve L_CHAR(50)
                                L_CHAR = fstrCRcut(Trim(New String(L_CHAR)).Replace(",", "・"), 0).ToCharArray                'データの初期化
                                Sentaku(k).JName(j) = New String(L_CHAR)    '教科項目表示名称１
                                Sentaku(k).JName1(j) = New String(L_CHAR)    '教科項目表示名称
                                Sentaku(k).JName2(j) = New String(L_CHAR)    '教科項目表示名称
                            End If
                        Else
                            ' Item 0 takes names only from an entry with exactly three fields;
                            ' otherwise its names keep their initial values, and the default below
                            ' may apply.
                            If j = 0 Then
                                If Not IsNothing(ary2) Then
                                    If ary2.Length = 3 Then
                                        ' CType turns the field's string into its characters.
                                        L_CHAR = CType(ary2(0), Char()) 'データの初期化
                                        Sentaku(k).JName(j) = fstrCRcut(Trim(New String(L_CHAR)), 0)   '教科項目表示名称１
                                        L_CHAR = CType(ary2(1), Char()) 'データの初期化
                                        Sentaku(k).JName1(j) = fstrCRcut(Trim(New String(L_CHAR)), 0)  '教科項目表示名称２
                                        L_CHAR = CType(ary2(2), Char()) 'データの初期化
                                        Sentaku(k).JName2(j) = fstrCRcut(Trim(New String(L_CHAR)), 0)  '教科項目表示名称３
                                    End If
                                End If
                            End If
                        End If
                        '------------------------------------------------------------
                    End If
                Next j
                If Sentaku(k).intCRLTMAX > 50 Then
                    Sentaku(k).intCRLTMAX = 50
                    bMaxOver = True
                End If

                ' A blank group name is derived from strName. Names ending in "会議", "科会", "年会",
                ' "部会" or "委員会" get "会議", and names ending in "実習" get "実習". Names starting with
                ' "総合" get "総合", and all others get "同時展開".
                If Trim(Sentaku(k).JName(0)) = "" Then
                    If (Right("  " & Trim(Sentaku(k).strName), 2) = "会議") Or (Right("  " & Trim(Sentaku(k).strName), 2) = "科会") Or (Right("  " & Trim(Sentaku(k).strName), 2) = "年会") Or (Right("  " & Trim(Sentaku(k).strName), 2) = "部会") Or (Right("  　" & Trim(Sentaku(k).strName), 3) = "委員会") Then
                        Sentaku(k).JName(0) = "会議"
                        Sentaku(k).JName1(0) = "会議"
                        Sentaku(k).JName2(0) = "会議"
                    ElseIf Right("  " & Trim(Sentaku(k).strName), 2) = "実習" Then
                        Sentaku(k).JName(0) = "実習"
                        Sentaku(k).JName1(0) = "実習"
                        Sentaku(k).JName2(0) = "実習"
                    ElseIf Left(Trim(Sentaku(k).strName) & "  ", 2) = "総合" Then
                        Sentaku(k).JName(0) = "総合"
                        Sentaku(k).JName1(0) = "総合"
                        Sentaku(k).JName2(0) = "総合"
                    Else
                        Sentaku(k).JName(0) = "同時展開"
                        Sentaku(k).JName1(0) = "同時展開"
                        Sentaku(k).JName2(0) = "同時展開"
                    End If
                End If
                i += 1
                ary = aryBuff(i).Split(","c)
                Sentaku(k).numMAX = CInt(ary(0))      'データ数
                Sentaku(k).intGroupMax = CShort(CInt(ary(1))) '分割数
                ' bolGroupEnabled is True only for a positive third field.
                Sentaku(k).bolGroupEnabled = CInt(ary(2)) > 0 '分割数

                i += 1
                ' A blank state entry leaves FileState as InitTbGOUDO set it; TryParse stores 0
                ' for non-numeric text.
                If aryBuff(i) = "" Then
                Else
                    ary = aryBuff(i).Split(","c)     '教科の状態
                    If ary.Length > 0 Then
                        Integer.TryParse(ary(0), Sentaku(k).FileState)     '教科の状態
                    End If
                End If
                ' Passes over the entry after the state line; the placement rows start after it.
                i += 1

                For j = 1 To Sentaku(k).numMAX
                    ' Placements past 32 each consume one entry unread, and numMAX is capped at 32
                    ' afterwards.
                    If j > 32 Then
                        i += 1
                    Else

                        i += 1
                        ary2 = aryBuff(i).Split(","c)
                        Sentaku(k).intDnum(j) = CShort(ary2(0))
                        Sentaku(k).intHnum(j) = CShort(ary2(1))  'データ数
                        Sentaku(k).intNKJH(j).intHOPT = CShort(ary2(2)) '配置状況コード
                        Sentaku(k).intNKJH(j).intJnum = CShort(ary2(3))      'データ数
                        Sentaku(k).intNKJH(j).intKnum = CShort(ary2(4)) '配置状況コード
                        '        '-------------------------------------ここまで新SJ関係
                        If Not (m <= 0 AndAlso Sentaku(k).intDnum(j) >= 0) OrElse Sentaku(k).intHnum(j) < 0 Then
                            Sentaku(k).intDnum(j) = 0
                            Sentaku(k).intHnum(j) = 0
                        End If
                        ' When intKnum exceeds the row number j, both values are shifted so that
                        ' intKnum equals j. For j = 2, intJnum 5 and intKnum 4 give intJnum 3 and
                        ' intKnum 2. For j = 1, intJnum 1 and intKnum 3 give -1, so both are set
                        ' to 1.
                        If Sentaku(k).intNKJH(j).intKnum > j Then
                            Sentaku(k).intNKJH(j).intJnum = CShort(j + Sentaku(k).intNKJH(j).intJnum - Sentaku(k).intNKJH(j).intKnum)  'データ数
                            Sentaku(k).intNKJH(j).intKnum = CShort(j)
                            If Sentaku(k).intNKJH(j).intJnum <= 0 Or Sentaku(k).intNKJH(j).intKnum <= 0 Then
                                Sentaku(k).intNKJH(j).intJnum = CShort(j)  'データ数
                                Sentaku(k).intNKJH(j).intKnum = CShort(j)
                            End If
                        End If
                    End If
                Next j
                If Sentaku(k).numMAX > 32 Then Sentaku(k).numMAX = 32 '最大数の正規化　m4g20090706

                ' Colour conversion here uses the colorSet variant, which takes the cloned array.
                colorSet.ilColorJunCONV2(Sentaku(k).iOPT, Sentaku(k).lngColor, Sentaku(k).intPRTJun)

            Next k
            If Sentaku(0).lngColor > 0 Then
                gintSColorFlg = 1
            Else
                gintSColorFlg = 0
            End If
            Sentaku(0).strName = ""
            Sentaku(0).strName1 = ""
            Sentaku(0).strName2 = ""

            'JUGYO情報
            i += 1
            ary2 = aryBuff(i).Split(","c)
            gintJyugyo = CInt(ary2(1))

            ' JUGYO records have a fixed head: names, lock and options, and one CRLT line whose
            ' fifth field is the flag text. Then come the placement count, a state line, one entry
            ' passed over, and one entry per placement.
            If ary2(0) <> "JUGYO:" Then Err.Raise(1099)
            ReDim Preserve JUGYO(gintJyugyo + 1)
            InitTbJYUGYO(JUGYO)
            For k = 0 To gintJyugyo    '0は該当なし
                m = 0                   'エラーフラグの初期化
                i += 1
                ary2 = aryBuff(i).Split(","c)
                JUGYO(k).intNum = CInt(ary2(0))        '授業項目インデックス
                JUGYO(k).strName = CStr(ary2(1))       '名称
                JUGYO(k).strName1 = CStr(ary2(2))       '名称
                JUGYO(k).strName2 = CStr(ary2(3))       '名称
                i += 1
                ary2 = aryBuff(i).Split(","c)
                JUGYO(k).iLock = CInt(ary2(0))    '制約条件
                JUGYO(k).iOPT = CType(fstriNMExpand(ary2(1)).iNM.Clone(), Integer(,)) '入力された制約条件
                i += 1
                ary2 = aryBuff(i).Split(","c)
                JUGYO(k).CRLT(0).intC = CInt(ary2(0))   'CRLTのCLASS
                JUGYO(k).CRLT(0).intL = CInt(ary2(1))   'CRLTのLESSON
                JUGYO(k).CRLT(0).intR = CInt(ary2(2))   'CRLTのROOM
                JUGYO(k).CRLT(0).intT = CInt(ary2(3))   'CRLTのTEACH
                JUGYO(k).CRLT(0).jFlg = CStr(ary2(4)).PadRight(33).Replace(vbNullChar, " ").ToCharArray

                If Not ((JUGYO(k).CRLT(0).jFlg.Length = 33)) Then
                    ReDim Preserve JUGYO(k).CRLT(0).jFlg(32)  '初期化
                End If
                JUGYO(k).strName = fstrCRcut(JUGYO(k).strName, 0)           '名称
                JUGYO(k).strName1 = fstrCRcut(JUGYO(k).strName1, 0)           '名称
                JUGYO(k).strName2 = fstrCRcut(JUGYO(k).strName2, 0)           '名称
                ' Same range rules as the Sentaku items, applied to the single CRLT entry.
                If JUGYO(k).CRLT(0).intC > gintClass Or JUGYO(k).CRLT(0).intC <= 0 Then
                    JUGYO(k).CRLT(0).intC = 0
                    m = 1
                End If
                If JUGYO(k).CRLT(0).intR > gintRoom Or JUGYO(k).CRLT(0).intR <= 0 Then
                    JUGYO(k).CRLT(0).intR = 0
                    If gSPFlg2 <= 0 Then m = 1
                End If
                If JUGYO(k).CRLT(0).intL > gintLesson Or JUGYO(k).CRLT(0).intL <= 0 Then
                    JUGYO(k).CRLT(0).intL = 0
                    m = 1
                End If
                If JUGYO(k).CRLT(0).intT > gintTeach Or JUGYO(k).CRLT(0).intT <= 0 Then
                    JUGYO(k).CRLT(0).intT = 0
                    If gSPFlg <= 0 Then m = 1
                End If
                i += 1
                ' The count line holds only a number, converted from the whole entry.
                JUGYO(k).numMAX = CInt(aryBuff(i))      'データ数 
                i += 1

                If aryBuff(i) = "" Then
                Else
                    ary = aryBuff(i).Split(","c)     '教科の状態
                    If ary.Length > 0 Then
                        Integer.TryParse(ary(0), JUGYO(k).FileState)     '教科の状態
                    End If
                End If

                ' Passes over the entry after the state line, as in the Sentaku section.
                i += 1
                For j = 1 To JUGYO(k).numMAX
                    If j > 32 Then
                        i += 1
                    Else
                        i += 1
                        ary2 = aryBuff(i).Split(","c)
                        JUGYO(k).intDnum(j) = CShort(ary2(0))
                        JUGYO(k).intHnum(j) = CShort(ary2(1))  'データ数
                        JUGYO(k).intNKJH(j).intHOPT = CShort(ary2(2)) '配置状況コード
                        JUGYO(k).intNKJH(j).intJnum = CShort(ary2(3))      'データ数
                        JUGYO(k).intNKJH(j).intKnum = CShort(ary2(4)) '配置状況コード
                        ' Negative values are cleared one at a time here, unlike the Sentaku rule
                        ' that clears both. intDnum -2 with intHnum 3 keeps intHnum 3, while a bad
                        ' id (m > 0) still clears both.
                        If JUGYO(k).intDnum(j) < 0 Then JUGYO(k).intDnum(j) = 0 '少なくとも<0のデータはデータとして認めない
                        If JUGYO(k).intHnum(j) < 0 Then JUGYO(k).intHnum(j) = 0
                        If m > 0 Then
                            JUGYO(k).intDnum(j) = 0
                            JUGYO(k).intHnum(j) = 0
                        End If
                        If JUGYO(k).intNKJH(j).intKnum > j Then
                            JUGYO(k).intNKJH(j).intJnum = CShort(j + JUGYO(k).intNKJH(j).intJnum - JUGYO(k).intNKJH(j).intKnum)  'データ数
                            JUGYO(k).intNKJH(j).intKnum = CShort(j)
                            If JUGYO(k).intNKJH(j).intJnum <= 0 Or JUGYO(k).intNKJH(j).intKnum <= 0 Then
                                JUGYO(k).intNKJH(j).intJnum = CShort(j)  'データ数
                                JUGYO(k).intNKJH(j).intKnum = CShort(j)
                            End If
                        End If
                    End If
                Next j
            Next k
            ' Record 0 is blanked, ids included, so index 0 stays an empty entry.
            JUGYO(0).strName = ""
            JUGYO(0).strName1 = ""
            JUGYO(0).strName2 = ""
            JUGYO(0).CRLT(0).intC = 0
            JUGYO(0).CRLT(0).intR = 0
            JUGYO(0).CRLT(0).intL = 0
            JUGYO(0).CRLT(0).intT = 0

            ' CLASS内教員表処理
            i += 1
            ary2 = aryBuff(i).Split(","c)
            ' Any failure in the slot tables, including a wrong tag raised inside this block, is
            ' caught here, so damaged slot data never fails the load. The Catch rebuilds every
            ' slot table empty and calls ReDimIN.
            Try
                If ary2(0) <> "J-CLASS:" Then Err.Raise(1099)
                ReDim Preserve InClass2020(gintClass + 1)
                InitTbINand2(InClass2020)
                ReDim Preserve HnClass2020(gintClass + 1)   '2012.06.07
                InitTbINand2(HnClass2020)
                ' intHnClass records the class count for which the Hn table was sized.
                intHnClass = gintClass      '2012.06.14
                ' Slots cover every day 0 to gintDay and hour 0 to gintHour, index 0 included.
                ' Each slot is a count entry, count + 1 item entries of four fields, and one entry
                ' of six flags, so a count of 1 uses four entries.
                For k = 0 To gintClass      '2012.05.29
                    For o = 0 To gintDay
                        For s = 0 To gintHour
                            i += 1
                            InClass2020(k).DDHH(o)(s).IntNumZero = CInt(aryBuff(i))
                            For j = 0 To InClass2020(k).DDHH(o)(s).IntNumZero
                                i += 1
                                ary2 = aryBuff(i).Split(","c)
                                InClass2020(k).DDHH(o)(s).IntNKJH_AR(j).intNum = CShort(ary2(0))
                                InClass2020(k).DDHH(o)(s).IntNKJH_AR(j).intKnum = CShort(ary2(1))
                                InClass2020(k).DDHH(o)(s).IntNKJH_AR(j).intJnum = CShort(ary2(2))
                                InClass2020(k).DDHH(o)(s).IntNKJH_AR(j).intHOPT = CShort(ary2(3))
                            Next j
                            i += 1
                            ary2 = aryBuff(i).Split(","c)
                            ' CByte throws for values outside 0 to 255, which sends control to the
                            ' inner Catch.
                            InClass2020(k).DDHH(o)(s).iBADCount = CByte(ary2(0))
                            InClass2020(k).DDHH(o)(s).iBadFLG1 = CByte(ary2(1))
                            InClass2020(k).DDHH(o)(s).iBadFLG2 = CByte(ary2(2))
                            InClass2020(k).DDHH(o)(s).iBadFLG3 = CByte(ary2(3))
                            InClass2020(k).DDHH(o)(s).iBadFLG4 = CByte(ary2(4))
                            InClass2020(k).DDHH(o)(s).iBadFLG5 = CByte(ary2(5))
                        Next s
                    Next o
                    ' Each class's Hn copy is taken from its In table once all of that class's
                    ' slots are read. The lesson table gets no Hn copy.
                    HnClass2020(k) = tINClones(InClass2020(k)) 'A20000627

                Next k
                i += 1
                ary2 = aryBuff(i).Split(","c)
                If ary2(0) <> "J-Room:" Then Err.Raise(1099)
                ReDim Preserve InRoom2020(gintRoom + 1)
                ReDim Preserve HnRoom2020(gintRoom + 1) '2012.06.07
                InitTbINand2(InRoom2020)
                InitTbINand2(HnRoom2020)
                intHnRoom = gintRoom      '2012.06.14
                For k = 0 To gintRoom
                    For o = 0 To gintDay
                        For s = 0 To gintHour
                            i += 1
                            InRoom2020(k).DDHH(o)(s).IntNumZero = CInt(aryBuff(i))
                            For j = 0 To InRoom2020(k).DDHH(o)(s).IntNumZero
                                i += 1
                                ary2 = aryBuff(i).Split(","c)
                                InRoom2020(k).DDHH(o)(s).IntNKJH_AR(j).intNum = CShort(ary2(0))
                                InRoom2020(k).DDHH(o)(s).IntNKJH_AR(j).intKnum = CShort(ary2(1))
                                InRoom2020(k).DDHH(o)(s).IntNKJH_AR(j).intJnum = CShort(ary2(2))
                                InRoom2020(k).DDHH(o)(s).IntNKJH_AR(j).intHOPT = CShort(ary2(3))
                            Next j
                            i += 1
                            ary2 = aryBuff(i).Split(","c)
                            InRoom2020(k).DDHH(o)(s).iBADCount = CByte(ary2(0))
                            InRoom2020(k).DDHH(o)(s).iBadFLG1 = CByte(ary2(1))
                            InRoom2020(k).DDHH(o)(s).iBadFLG2 = CByte(ary2(2))
                            InRoom2020(k).DDHH(o)(s).iBadFLG3 = CByte(ary2(3))
                            InRoom2020(k).DDHH(o)(s).iBadFLG4 = CByte(ary2(4))
                            InRoom2020(k).DDHH(o)(s).iBadFLG5 = CByte(ary2(5))
                        Next s
                    Next o
                    HnRoom2020(k) = tINClones(InRoom2020(k)) 'A20000627
                Next k
                i += 1
                ary2 = aryBuff(i).Split(","c)
                If ary2(0) <> "J-Lesson:" Then Err.Raise(1099)
                ReDim Preserve InLesson2020(gintLesson + 1)
                InitTbINand2(InLesson2020)
                For k = 0 To gintLesson
                    For o = 0 To gintDay
                        For s = 0 To gintHour
                            i += 1
                            InLesson2020(k).DDHH(o)(s).IntNumZero = CInt(aryBuff(i))
                            For j = 0 To InLesson2020(k).DDHH(o)(s).IntNumZero
                                i += 1
                                ary2 = aryBuff(i).Split(","c)
                                InLesson2020(k).DDHH(o)(s).IntNKJH_AR(j).intNum = CShort(ary2(0))
                                InLesson2020(k).DDHH(o)(s).IntNKJH_AR(j).intKnum = CShort(ary2(1))
                                InLesson2020(k).DDHH(o)(s).IntNKJH_AR(j).intJnum = CShort(ary2(2))
                                InLesson2020(k).DDHH(o)(s).IntNKJH_AR(j).intHOPT = CShort(ary2(3))
                            Next j
                            i += 1
                            ary2 = aryBuff(i).Split(","c)
                            InLesson2020(k).DDHH(o)(s).iBADCount = CByte(ary2(0))
                            InLesson2020(k).DDHH(o)(s).iBadFLG1 = CByte(ary2(1))
                            InLesson2020(k).DDHH(o)(s).iBadFLG2 = CByte(ary2(2))
                            InLesson2020(k).DDHH(o)(s).iBadFLG3 = CByte(ary2(3))
                            InLesson2020(k).DDHH(o)(s).iBadFLG4 = CByte(ary2(4))
                            InLesson2020(k).DDHH(o)(s).iBadFLG5 = CByte(ary2(5))
                        Next s
                    Next o
                Next k
                i += 1
                ary2 = aryBuff(i).Split(","c)
                If ary2(0) <> "J-Teach:" Then Err.Raise(1099)
                ReDim Preserve InTeach2020(gintTeach + 1)
                ReDim Preserve HnTeach2020(gintTeach + 1) '2012.06.07
                InitTbINand2(InTeach2020)
                InitTbINand2(HnTeach2020)
                intHnTeach = gintTeach      '2012.06.14
                For k = 0 To gintTeach
                    For o = 0 To gintDay
                        For s = 0 To gintHour
                            i += 1
                            InTeach2020(k).DDHH(o)(s).IntNumZero = CInt(aryBuff(i))
                            For j = 0 To InTeach2020(k).DDHH(o)(s).IntNumZero
                                i += 1
                                ary2 = aryBuff(i).Split(","c)
                                InTeach2020(k).DDHH(o)(s).IntNKJH_AR(j).intNum = CShort(ary2(0))
                                InTeach2020(k).DDHH(o)(s).IntNKJH_AR(j).intKnum = CShort(ary2(1))
                                InTeach2020(k).DDHH(o)(s).IntNKJH_AR(j).intJnum = CShort(ary2(2))
                                InTeach2020(k).DDHH(o)(s).IntNKJH_AR(j).intHOPT = CShort(ary2(3))
                            Next j
                            i += 1
                            ary2 = aryBuff(i).Split(","c)
                            InTeach2020(k).DDHH(o)(s).iBADCount = CByte(ary2(0))
                            InTeach2020(k).DDHH(o)(s).iBadFLG1 = CByte(ary2(1))
                            InTeach2020(k).DDHH(o)(s).iBadFLG2 = CByte(ary2(2))
                            InTeach2020(k).DDHH(o)(s).iBadFLG3 = CByte(ary2(3))
                            InTeach2020(k).DDHH(o)(s).iBadFLG4 = CByte(ary2(4))
                            InTeach2020(k).DDHH(o)(s).iBadFLG5 = CByte(ary2(5))
                        Next s
                    Next o
                    HnTeach2020(k) = tINClones(InTeach2020(k))

                Next k

            Catch ex As Exception
                ReDim Preserve InClass2020(gintClass + 1)
                InitTbINand2(InClass2020)
                ReDim Preserve HnClass2020(gintClass + 1)   '2012.06.07
                InitTbINand2(HnClass2020)
                ReDim Preserve InRoom2020(gintRoom + 1)
                ReDim Preserve HnRoom2020(gintRoom + 1) '2012.06.07
                InitTbINand2(InRoom2020)
                InitTbINand2(HnRoom2020)
                ReDim Preserve InLesson2020(gintLesson + 1)
                InitTbINand2(InLesson2020)
                ReDim Preserve InTeach2020(gintTeach + 1)
                ReDim Preserve HnTeach2020(gintTeach + 1) '2012.06.07
                InitTbINand2(InTeach2020)
                InitTbINand2(HnTeach2020)
                ' ReDimIN runs only after all slot tables have been reset.
                ReDimIN()
            End Try
            ' Runs after the slot tables, whether they came from the file or were reset.
            Call AllSJ_PrepareAI()

            '印刷フラグ設定

            ReDim Preserve gintSELClass(gintClass + 1)
            ' The selection arrays are resized with Preserve to each table's count + 2, keeping
            ' existing selections.
            ReDim Preserve gintSELRoom(gintRoom + 1)
            ReDim Preserve gintSELLesson(gintLesson + 1)
            ReDim Preserve gintSELTeach(gintTeach + 1)

            ' GintFileState came from the header's second field.
            If GintFileState = 2 Then
                sJSswappFileOnly(True)
            End If


            Call InitDayAndHour()
            ' sTanninSet runs for classes 1 to gintClass only when both classes and teachers
            ' exist; And evaluates both sides.
            If gintClass > 0 And gintTeach > 0 Then     '2012.05.18,21
                For x = 1 To gintClass
                    Call sTanninSet(x)
                Next x
            End If

            ' The path is compared as an exact string with the auto-backup location from
            ' GetSetting. That location defaults to the AplPath setting, itself defaulting to
            ' ".\", joined with the backup file name. A different spelling of the same path shows
            ' no warning.
            If FileName = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") & "自動バックアップ.ide") Then
                MessageBox.Show(mdi2020.Instance, "バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' The flag is released before sJSSETALL runs.
            mflgFromFILE = False
            sJSSETALL(True)
            GC.Collect()
            '処理完了！！
            Exit Function
        Catch ex As Exception
            ' The return value is the Visual Basic error number. Error 9, which Visual Basic uses
            ' for an index out of range such as reading past the last entry, shares a message with
            ' 1098. Error 1099 gets the not-a-timetable-file message, and only other numbers
            ' restore gstrDESTPATH.
            mflgFromFILE = False
            funGetIdexFile = Err.Number
            Select Case Err.Number
                Case 9
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case 1098
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case 1099
                    MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Else
                    MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    'ファイル名を拡張子なしに戻す
                    gstrDESTPATH = gstrDataFileName     '「名前を付けて保存」のデフォルト名を元に戻す
            End Select
        End Try

        ' Reached only after the outer Catch, since the successful path leaves with Exit Function
        ' inside the Try.
        mflgFromFILE = False
    End Function


End Module
