' Loads a comparison file and fills the module-level HnClass2020, HnRoom2020 and HnTeach2020
' tables with per-day, per-hour entries and BAD flags. The file is Shift_JIS text split on CRLF
' and commas, and its sections are walked in a fixed order by one line cursor. Along the way it
' checks section markers and compares the file's day, hour, class, room and teacher counts and
' names with the current settings, and mismatches are gathered into a log shown on fmLOG. The
' shared flag OpenFLGxsubFH is set for the whole read and is False again on every exit after it
' was set; a call made while it is already set returns 1 at once. File access errors raise dialogs
' that can jump back to label 5 to retry. Parse errors, raised as 1098, 1099 or by the runtime,
' each end in one message chosen by error number.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.IO
Imports VB = Microsoft.VisualBasic

Partial Public Module FileInOut2
    Public Function funGetIdexFileHn(ByRef FileName As String) As Integer 'イデアＡＩ時間割で作成された比較用データ・不可データの読込

        ' 変数定義
        Dim intCnt As Integer
        Dim intCntD As Integer
        Dim intCntH As Integer
        Dim intCntV As Integer
        Dim intCntN As Integer
        Dim intCntJ As Integer
        Dim strpStr As String
        Dim strTitle As String
        Dim lngRetVal As Integer
        Dim objStreamReader As StreamReader
        Dim strBuffer As String
        Dim intNextCnt As Integer
        Dim strComparisonString As String
        Dim intHELL As Integer
        Dim intJYUGYO As Integer
        Dim lngRetValt2 As Integer
        Dim strpStrt2 As String
        Dim strLOGText As String
        Dim blnSet As Boolean
        Dim strOptionsTR As String
        Dim strOptionsFI As String
        '
        Dim strsplit() As String
        Dim strsplit2() As String
        Dim strNames(48) As Char
        Dim strTargetName As String
        Dim strNewName As String
        Dim intclassMAX As Integer
        Dim intClassNO As Integer, intClassNO2 As Integer
        Dim strKJODT As String
        Dim strTmpString As String
        Dim Pos As Integer
        Dim strOptionREG As String
        Dim intNum As Integer
        Dim fOutputPath As String
        Dim blnRTN As Boolean
        Dim strMSG As String
        Dim intDecideNG As Integer
        Dim TiN As Integer

        ' Result codes as set below: 1 means a read was already in progress and nothing was done.
        ' 0 is set once the read starts and is kept on success and on the parse-error path. 55
        ' means the user declined a retry after a folder or I/O error. Other file errors return
        ' the runtime Err.Number.
        funGetIdexFileHn = 1 '戻り値の初期化

        strLOGText = "【比較エラーログ】" & vbCrLf & vbCrLf
        strBuffer = ""
        strNewName = ""
        blnSet = False
        ' OpenFLGxsubFH works as a busy guard; when it is already True the empty Then branch skips
        ' everything and the result stays 1.
        If OpenFLGxsubFH = True Then
        Else
            OpenFLGxsubFH = True 'ファイルの読込中にＤＢ反応をさせない
            Call subSetOptReg()
            strOptionREG = gstrOptReg
            ' Any path below that does not assign the result returns this 0.
            funGetIdexFileHn = 0
5:

            ' Label 5 just above is the retry target; retry branches in the Catch jump back here
            ' and reread the whole file from the start.
            Try
                ' ファイル取り込み
                objStreamReader = New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)

                strBuffer = objStreamReader.ReadToEnd()
                objStreamReader.Close()
                objStreamReader.Dispose()

                ' All double quotes are removed before splitting, so a quoted "HEAD:" still
                ' matches the bare marker checks below.
                strBuffer = Replace(strBuffer, Chr(34), "")
                ' Lines split only on CRLF; a file with bare LF endings becomes one element, and
                ' the first lookup past index 0 fails with runtime error 9, reported by the parse
                ' Catch as a damaged or wrongly encoded file.
                strsplit = strBuffer.Split(New String() {vbCrLf}, StringSplitOptions.None)
                System.GC.Collect()

                ' エラー補足
            Catch ex As Exception ' エラー処理
                ' Clearing the flag first leaves it False on every exit through this Catch; most
                ' retry branches set it back to True before jumping to 5.
                OpenFLGxsubFH = False
                If objStreamReader IsNot Nothing Then objStreamReader.Dispose()

                '**********************************************
                ' 読み込みエラー(存在しないファイルが指定された)
                '**********************************************
                If TypeOf ex Is IO.FileNotFoundException Then
                    ' Err.Number is the runtime error number VB maps from the caught exception,
                    ' and it becomes the function's result.
                    funGetIdexFileHn = Err.Number
                    MessageBox.Show(mdi2020, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo 1

                    '**********************************************
                    ' 読み込みエラー(NET DRIVEにアクセスできない)
                    '**********************************************
                ElseIf TypeOf ex Is IO.DirectoryNotFoundException Then

                    If MessageBox.Show(mdi2020, "フォルダが見つかりません。" & vbCrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                        'NetDriveに繋がっていないことを確認
                        blnRTN = TryNETDrive(FileName)

                        If blnRTN = True Then
                            GoTo 5
                        Else
                            OpenFLGxsubFH = True
                            GoTo 5
                        End If
                    Else
                        MessageBox.Show(mdi2020, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        funGetIdexFileHn = 55
                        GoTo 1
                    End If

                    '**********************************************
                    ' ファイル使用中エラー
                    '**********************************************
                ElseIf TypeOf ex Is IO.IOException Then

                    ' ex.Message shows the system's own reason, such as the file being in use,
                    ' before the user chooses to retry.
                    If MessageBox.Show(mdi2020, ex.Message.ToString & vbCrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        OpenFLGxsubFH = True

                        GoTo 5
                    Else
                        funGetIdexFileHn = 55
                        GoTo 1
                    End If

                    '**********************************************
                    ' アクセス権限なし
                    '**********************************************
                ElseIf TypeOf ex Is UnauthorizedAccessException Then
                    funGetIdexFileHn = Err.Number
                    MessageBox.Show(mdi2020, ex.Message, "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo 1
                Else

                    ' These are Visual Basic runtime error numbers that Err assigns to the
                    ' exception. Cases that do not retry leave the function with that number.
                    funGetIdexFileHn = Err.Number
                    ' Cases 70, 68 and 71 reset the result to 0 on Retry because it was just set
                    ' to Err.Number; on Cancel they fall through to the GoTo 1 below with the
                    ' error number kept.
                    Select Case Err.Number
                        Case 61
                            gstrDESTPATH = gstrDataFileName
                            MessageBox.Show(mdi2020, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Case 62
                            gstrDESTPATH = gstrDataFileName
                            MessageBox.Show(mdi2020, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Case 70
                            gstrDESTPATH = gstrDataFileName
                            If MessageBox.Show(mdi2020, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then

                                funGetIdexFileHn = 0
                                OpenFLGxsubFH = True
                                GoTo 5
                            Else

                                GoTo 1

                            End If
                        Case 68, 71
                            gstrDESTPATH = gstrDataFileName
                            If MessageBox.Show(mdi2020, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then

                                funGetIdexFileHn = 0
                                OpenFLGxsubFH = True
                                GoTo 5

                            End If
                        Case Else
                            MessageBox.Show(mdi2020, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            gstrDESTPATH = gstrDataFileName

                    End Select
                    GoTo 1
                End If

            End Try

            ' intCnt is a cursor into strsplit that usually points at the last line consumed, so
            ' each section begins with intCnt += 1. Any missing line or field raises
            ' IndexOutOfRangeException, which Err reports as 9.
            Try
                ' データチェック
                intCnt = 0
                intCntV = 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                If Not strsplit2 Is Nothing Then
                    If strsplit2(0) = "" Then
                    Else
                        Integer.TryParse(strsplit2(0), intCntV)

                        If strsplit2.Length > 1 Then
                            Integer.TryParse(strsplit2(1), GintFileState)
                        End If

                    End If

                End If
                intCnt += 1
                'グループＩＮ設定
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                'バージョンの確認
                If (strsplit2(0)) <> 2000 Then Err.Raise(1098)
                ' CDate parses fields 3 and 4 with the current culture; a value it cannot read
                ' raises error 13.
                CompareSavedDate = CDate(strsplit2(3))
                CompareSavedTime = CDate(strsplit2(4))

                'ここまで０番目

                'HEAD
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                If (strsplit2(0)) <> "HEAD:" Then Err.Raise(1099)
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                CompareIntDay = CInt(strsplit2(0))
                If CompareIntDay <> gintDay Then
                    intDecideNG = 1
                    strLOGText = strLOGText & "基本設定：データの日数が違います。" & vbCrLf
                End If
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                CompareIntHour = CInt(strsplit2(0))
                If CompareIntHour <> gintHour Then
                    intDecideNG = 1
                    strLOGText = strLOGText & "基本設定：データの時間数が違います。" & vbCrLf
                End If

                'OPTION:,(オプションの数),1,...
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                strOptionsTR = strsplit2(0)
                'OPTION:とJ-CLASS:
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                If strOptionsTR <> "OPTION:" Then Err.Raise(1099)
                'OPTION:多数分
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                ' The option count is an inclusive upper bound, so a value of 3 makes the loop
                ' consume 4 lines.
                intHELL = CInt(strsplit2(0))
                For intCntH = 0 To intHELL
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                    intCnt += 1
                Next
                'ここまで２番目

                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)

                strOptionsFI = strsplit2(0)
                CompareIntClass = CInt(strsplit2(1))

                If strOptionsFI <> "CLASS:" Then Err.Raise(1099)
                'Class
                If strLOGText <> "" Then
                    strLOGText = strLOGText & vbCrLf & vbCrLf
                End If

                If CompareIntClass <> gintClass Then
                    strLOGText = strLOGText & "クラス：クラス数が違います。順番が違う場合は、比較が正常に行われない場合があります。" & vbCrLf & vbCrLf
                End If
                ' Each class record takes 5 lines: field 1 of the first holds the name and the
                ' other four are not used. With CLASS:,3 and gintClass 2, records 0 to 2 are
                ' compared by name and record 3 is logged as outside the current range, consuming
                ' 20 lines.
                For intCntV = 0 To CompareIntClass
                    intCnt += 1
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)

                    Select Case intCntV
                        Case Is > gintClass
                            intClassNO2 = 1
                        Case Is <= gintClass
                            intClassNO2 = 0
                    End Select


                    ' AndAlso keeps Class_Renamed from being indexed when intCntV is above
                    ' gintClass.
                    If intClassNO2 = 0 AndAlso Class_Renamed(intCntV).strName = strsplit2(1) Then
                        'OKの時

                    ElseIf intClassNO2 = 1 Then
                        strLOGText = strLOGText & "クラス：" & strsplit2(1) & "は現在の設定数より多い領域にあるクラスのため比較されません。" & vbCrLf
                    Else
                        strLOGText = strLOGText & "クラス：" & strsplit2(1) & "は現在の設定と異なる名称のクラスで、正確に比較されない可能性があります。" & vbCrLf
                        intDecideNG = 1
                    End If
                    intCnt += 1
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                    intCnt += 1
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                    intCnt += 1
                    intCnt += 1
                Next

                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                ' ROOM: comes right after the last class record. Field 1 is converted before the
                ' marker is checked, so a short or non-numeric line fails with error 9 or 13
                ' rather than 1099.
                CompareIntRoom = CInt(strsplit2(1))
                If strsplit2(0) <> "ROOM:" Then Err.Raise(1099)
                'ROOM:
                If strLOGText <> "" Then
                    strLOGText = strLOGText & vbCrLf & vbCrLf
                End If

                If CompareIntRoom <> gintRoom Then
                    strLOGText = strLOGText & "教室：教室数が違います。順番が違う場合は、比較が正常に行われない場合があります。" & vbCrLf & vbCrLf
                End If
                ' Rooms use the same 5-line record layout and name rules as classes, checked
                ' against Room and gintRoom.
                For intCntV = 0 To CompareIntRoom
                    intCnt += 1
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)

                    Select Case intCntV
                        Case Is > gintRoom
                            intClassNO2 = 1
                        Case Is <= gintRoom
                            intClassNO2 = 0
                    End Select


                    If intClassNO2 = 0 AndAlso Room(intCntV).strName = strsplit2(1) Then
                        'OK

                    ElseIf intClassNO2 = 1 Then
                        strLOGText = strLOGText & "教室：" & strsplit2(1) & "は現在の設定数より多い領域にある教室のため比較されません。" & vbCrLf
                    Else
                        strLOGText = strLOGText & "教室：" & strsplit2(1) & "は現在の設定と異なる名称の教室で、正確に比較されない可能性があります。" & vbCrLf
                        intDecideNG = 1
                    End If
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                Next


                'LESSON:
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                CompareIntLesson = CInt(strsplit2(1))
                If strsplit2(0) <> "LESSON:" Then Err.Raise(1099)
                ' Lesson records are skipped without being read: 5 lines each, for
                ' CompareIntLesson + 1 records.
                For intCntV = 0 To CompareIntLesson
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                Next
                'TEACH:,(先生数)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                CompareIntTeach = CInt(strsplit2(1))
                If strsplit2(0) <> "TEACH:" Then Err.Raise(1099)
                'TEACH:
                If strLOGText <> "" Then
                    strLOGText = strLOGText & vbCrLf & vbCrLf
                End If

                If CompareIntTeach <> gintTeach Then
                    strLOGText = strLOGText & "先生：先生数が違います。順番が違う場合は、比較が正常に行われない場合があります。" & vbCrLf & vbCrLf
                End If
                ' Teachers use the same 5-line layout, checked against Teach and gintTeach.
                For intCntV = 0 To CompareIntTeach
                    intCnt += 1
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)

                    Select Case intCntV
                        Case Is > gintTeach
                            intClassNO2 = 1
                        Case Is <= gintTeach
                            intClassNO2 = 0
                    End Select


                    If intClassNO2 = 0 AndAlso Teach(intCntV).strName = strsplit2(1) Then
                        'OK

                    ElseIf intClassNO2 = 1 Then
                        strLOGText = strLOGText & "先生：" & strsplit2(1) & "は現在の設定数より多い領域にある先生のため比較されません。" & vbCrLf
                    Else
                        strLOGText = strLOGText & "先生：" & strsplit2(1) & "は現在の設定と異なる名称の先生で、正確に比較されない可能性があります。" & vbCrLf
                        intDecideNG = 1
                    End If
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                Next

                'SJYUGYO:, (授業数)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intHELL = CInt(strsplit2(1))
                If strsplit2(0) <> "SJYUGYO:" Then Err.Raise(1099)
                'SJYUGYO:
                For intCntV = 0 To intHELL
                    intCntD = 0
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    ' After two skipped lines, this line must be a bare integer n, since the whole
                    ' line goes to CInt. The inner loop then skips n + 1 entries of 3 lines each,
                    ' and both branches advance by the same amount.
                    intHELL = CInt(strsplit(intCnt))
                    For intCntH = 0 To intHELL
                        If intCntH > 50 Then
                            intCnt += 3
                        Else
                            intCnt += 1
                            intCnt += 1
                            intCnt += 1
                        End If
                    Next

                    intCnt += 1
                    strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                    ' Field 0 gives m. Two more lines are skipped, then m lines, one per count
                    ' whichever branch runs; m = 0 skips none because that loop starts at 1.
                    intHELL = CInt(strsplit2(0))
                    intCnt += 1
                    intCnt += 1
                    For intCntH = 1 To intHELL
                        If intCntH > 32 Then
                            intCnt += 1
                        Else
                            intCnt += 1
                        End If
                    Next
                Next

                'JUGYO:, (授業数)
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                intHELL = CInt(strsplit2(1))
                If strsplit2(0) <> "JUGYO:" Then Err.Raise(1099)
                'JUGYO:
                For intCntV = 0 To intHELL
                    intCntD = 0
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    intCnt += 1
                    intHELL = CInt(strsplit(intCnt))
                    intCnt += 1
                    intCnt += 1
                    For intCntH = 1 To intHELL
                        If intCntH > 32 Then
                            intCnt += 1
                        Else
                            intCnt += 1
                        End If
                    Next
                Next

                'ｶﾞｲﾄﾞのためにClass数に合わせたHN配列を用意

                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                If strsplit2(0) <> "J-CLASS:" Then Err.Raise(1099)
                ' ReDim Preserve gives CompareIntClass + 2 elements, and InitTblHN runs on the
                ' whole array before any slot is filled. intHnClass keeps the file's class count,
                ' not gintClass.
                ReDim Preserve HnClass2020(CompareIntClass + 1)
                Call InitTblHN(HnClass2020)
                intHnClass = CompareIntClass
                ' Slots are stored class by class, then day, then hour, with every bound
                ' inclusive, so each class holds (CompareIntDay + 1) × (CompareIntHour + 1) slots.
                ' A slot is a bare count line, count + 1 entry lines of four fields, and one line
                ' of six BAD fields; a count of 1 takes 1 + 2 + 1 = 4 lines.
                For intCntN = 0 To CompareIntClass
                    For intCntD = 0 To CompareIntDay
                        For intCntH = 0 To CompareIntHour
                            intCnt += 1
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).IntNumZero = CInt(strsplit(intCnt))
                            For intCntJ = 0 To HnClass2020(intCntN).DDHH(intCntD)(intCntH).IntNumZero
                                intCnt += 1
                                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                                ' CShort and CByte raise overflow error 6 for values outside their
                                ' ranges, which ends in the generic read-error message.
                                HnClass2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intNum = CShort(strsplit2(0))
                                HnClass2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intKnum = CShort(strsplit2(1))
                                HnClass2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intJnum = CShort(strsplit2(2))
                                HnClass2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intHOPT = CShort(strsplit2(3))
                            Next
                            'BADdata
                            intCnt += 1
                            strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                            ' Field 0 goes to iBADCount and fields 1 to 5 to iBadFLG1 to iBadFLG5;
                            ' a line with fewer than six fields raises error 9.
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).iBADCount = CByte(strsplit2(0))
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG1 = CByte(strsplit2(1))
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG2 = CByte(strsplit2(2))
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG3 = CByte(strsplit2(3))
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG4 = CByte(strsplit2(4))
                            HnClass2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG5 = CByte(strsplit2(5))
                        Next
                    Next
                Next

                'ここまで４番目
                'ROOM
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)

                ' Rooms use the same slot layout and are stored in HnRoom2020, sized and
                ' initialised the same way.
                If strsplit2(0) <> "J-Room:" Then Err.Raise(1099)

                ReDim Preserve HnRoom2020(CompareIntRoom + 1)

                Call InitTblHN(HnRoom2020)
                intHnRoom = CompareIntRoom
                For intCntN = 0 To CompareIntRoom
                    For intCntD = 0 To CompareIntDay
                        For intCntH = 0 To CompareIntHour
                            intCnt += 1
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).IntNumZero = CInt(strsplit(intCnt))
                            For intCntJ = 0 To HnRoom2020(intCntN).DDHH(intCntD)(intCntH).IntNumZero
                                intCnt += 1
                                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                                HnRoom2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intNum = CShort(strsplit2(0))
                                HnRoom2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intKnum = CShort(strsplit2(1))
                                HnRoom2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intJnum = CShort(strsplit2(2))
                                HnRoom2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intHOPT = CShort(strsplit2(3))

                            Next
                            'BADdata
                            intCnt += 1
                            strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).iBADCount = CByte(strsplit2(0))
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG1 = CByte(strsplit2(1))
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG2 = CByte(strsplit2(2))
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG3 = CByte(strsplit2(3))
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG4 = CByte(strsplit2(4))
                            HnRoom2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG5 = CByte(strsplit2(5))

                        Next
                    Next
                Next

                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                ' Lesson slots are walked but not stored. Each slot skips a bare count line, count
                ' + 1 entry lines and one BAD line, for CompareIntLesson + 1 lessons.
                If strsplit2(0) <> "J-Lesson:" Then Err.Raise(1099)

                For intCntN = 0 To CompareIntLesson
                    For intCntD = 0 To CompareIntDay
                        For intCntH = 0 To CompareIntHour
                            intCnt += 1
                            intHELL = CInt(strsplit(intCnt))
                            For intCntJ = 0 To intHELL
                                intCnt += 1
                            Next
                            intCnt += 1
                        Next
                    Next
                Next

                'Teach
                intCnt += 1
                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                ' Teachers are stored in HnTeach2020 with the same layout as classes.
                If strsplit2(0) <> "J-Teach:" Then Err.Raise(1099)

                ReDim Preserve HnTeach2020(CompareIntTeach + 1)

                Call InitTblHN(HnTeach2020)
                intHnTeach = CompareIntTeach
                For intCntN = 0 To CompareIntTeach
                    For intCntD = 0 To CompareIntDay
                        For intCntH = 0 To CompareIntHour
                            intCnt += 1
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).IntNumZero = CInt(strsplit(intCnt))
                            For intCntJ = 0 To HnTeach2020(intCntN).DDHH(intCntD)(intCntH).IntNumZero
                                intCnt += 1
                                strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                                HnTeach2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intNum = CShort(strsplit2(0))
                                HnTeach2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intKnum = CShort(strsplit2(1))
                                HnTeach2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intJnum = CShort(strsplit2(2))
                                HnTeach2020(intCntN).DDHH(intCntD)(intCntH).IntNKJH_AR(intCntJ).intHOPT = CShort(strsplit2(3))

                            Next
                            'BADdata
                            intCnt += 1
                            strsplit2 = strsplit(intCnt).Split(New String() {","}, StringSplitOptions.None)
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).iBADCount = CByte(strsplit2(0))
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG1 = CByte(strsplit2(1))
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG2 = CByte(strsplit2(2))
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG3 = CByte(strsplit2(3))
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG4 = CByte(strsplit2(4))
                            HnTeach2020(intCntN).DDHH(intCntD)(intCntH).iBadFLG5 = CByte(strsplit2(5))
                        Next
                    Next
                Next

                ' VB's Trim removes only spaces, so the CRLFs count. With nothing logged, the text
                ' is the title with its two CRLFs plus the three pairs added in the class, room
                ' and teacher sections, eight CRLFs in all. Any logged line makes it differ, and
                ' the log is shown.
                If Trim(strLOGText) <> "【比較エラーログ】" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf Then
                    ' When fmLOG is already visible it is neither shown again nor given the new
                    ' text.
                    If fmLOG.Instance.Visible = False Then
                        fmLOG.Instance.Show()
                        fmLOG.Instance.Text1.Text = strLOGText
                    End If

                End If

                ' The busy flag is cleared before sJSSETALL(True), which runs only when every
                ' section parsed.
                OpenFLGxsubFH = False
                Call sJSSETALL(True)
                System.GC.Collect()

                ' Jumping to 1 skips label 2, whose only step was already done above.
                GoTo 1

                ' エラー補足
            Catch ex As Exception ' エラー処理
                ' Err.Number holds the code given to Err.Raise (1098 for the version, 1099 for a
                ' missing marker) or the runtime number mapped from the exception, such as 9 for a
                ' missing line or field.
                OpenFLGxsubFH = False

                Select Case Err.Number
                    Case 9
                        MessageBox.Show(mdi2020, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Case 1098
                        MessageBox.Show(mdi2020, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case 1099
                        MessageBox.Show(mdi2020, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Case Else
                        MessageBox.Show(mdi2020, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        gstrDESTPATH = gstrDataFileName

                End Select
                ' The result is not changed on this path and stays 0. HN tables resized and filled
                ' before the failure keep what was read.
                GoTo 2

            End Try


2:
            'ここまで正常に進めば正しいメモリ

            OpenFLGxsubFH = False

        End If
1:
    End Function
End Module
