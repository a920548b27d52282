' Reads the gakuji.ini settings file in the application folder to find the class, room, lesson,
' teach, jkantan and gout data files, and stores their resolved paths in module-level globals. It
' then rewrites the ini with those paths so later reads find them directly. It also converts a
' school-level flag between its integer code (0-6) and a fixed-width marker string, and strips
' line breaks from text with optional padding. subGakujjiniGet puts back the working folder it saw
' on entry, and resizes InRoom2020 from Define.gintRoom only after a successful rewrite.
Partial Module fileinout

    '----------------------------------------------
    'クラス名：  	subGakujjiniGet
    '機能：     GAKUJI.INI　を読みフォルダ、ファイル名を
    '           セット
    '------------------------------------------------
    Public Sub subGakujjiniGet()
        Dim PathWk, strBuf As String
        Dim fnum As Integer
        Dim wins1 As Integer
        Dim adpw As String
        '以下はＶｅｒ２０２０仕様、表も５班
        Dim gstrSavedFolder As String
        '----2020追加-----

        gstrSavedFolder = CurDir()


        '----2020追加-----
        Try

            '１　GAKUJI.INI を読む
            gstrClassFile = ""
            ' Every path and the flag are cleared first, so a key missing from the ini leaves its
            ' global empty and that key is dropped from the rewritten file.
            gstrRoomFile = ""
            gstrLessonFile = ""
            gstrTeachFile = ""
            gstrJKantanFile = ""
            gintGakujiFFLG = 0

            'Ver2020ここから以下を追加 -------------
            gstrGoutFile = "時間割data.txt"
            '----------------------------------------------

            PathWk = gstrAplPath & "gakuji.ini"
            fnum = FreeFile()
            If FileIO.FileSystem.FileExists(PathWk) Then
                FileOpen(fnum, PathWk, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
            Else
                ' With no ini present the sub returns here with all paths blank, gout at its
                ' default, and InRoom2020 not resized.
                Exit Sub
            End If

            Try
                Do While Not EOF(fnum)

                    strBuf = LineInput(fnum)
                    If strBuf = "" Then Continue Do
                    Dim j, y As Integer
                    Dim instrx As String = strBuf
                    ' Tabs, straight double quotes and curly quotes are each replaced by a space,
                    ' which is Join's default separator, and the result is trimmed. For example,
                    ' [tab]CLASS = "a.txt" becomes CLASS = a.txt, and the key and value are
                    ' trimmed again where they are used.
                    Dim HikisuuArray As Object = Split(instrx, Chr(9))
                    instrx = Trim(Join(HikisuuArray))
                    HikisuuArray = Split(instrx, """")
                    instrx = Trim(Join(HikisuuArray))
                    '「：」を「=」に置換なんだけど　連結されて半角になってるから以下で半角に置き換える
                    HikisuuArray = Split(instrx, ChrW(&H201D))
                    instrx = Trim(Join(HikisuuArray))
                    HikisuuArray = Split(instrx, ChrW(&H201C))
                    instrx = Trim(Join(HikisuuArray))
                    ' Only lines with exactly one '=' are used. 'ROOM=r.txt' gives UBound 1, while
                    ' 'ROOM=a=b' gives 2 and is ignored, as is a line with no '='.
                    HikisuuArray = Split(instrx, "=", 9, CompareMethod.Text)
                    y = UBound(HikisuuArray)
                    If y = 1 Then
                        Select Case Trim(HikisuuArray(0))
                            Case "class", "Class", "CLASS"
                                ' A value is taken as written if that file exists, otherwise it is
                                ' retried under gstrAplPath. If neither exists, the global keeps
                                ' its earlier value. Only the listed spellings of each key match.
                                If FileExists(Trim(HikisuuArray(1))) Then
                                    gstrClassFile = Trim(HikisuuArray(1))
                                ElseIf FileExists(gstrAplPath & Trim(HikisuuArray(1))) Then
                                    gstrClassFile = gstrAplPath & Trim(HikisuuArray(1))
                                End If

                            Case "room", "Room", "ROOM"
                                If FileExists(Trim(HikisuuArray(1))) Then
                                    gstrRoomFile = Trim(HikisuuArray(1))
                                ElseIf FileExists(gstrAplPath & Trim(HikisuuArray(1))) Then
                                    gstrRoomFile = gstrAplPath & Trim(HikisuuArray(1))
                                End If

                            Case "lesson", "Lesson", "LESSON"
                                If FileExists(Trim(HikisuuArray(1))) Then
                                    gstrLessonFile = Trim(HikisuuArray(1))
                                ElseIf FileExists(gstrAplPath & Trim(HikisuuArray(1))) Then
                                    gstrLessonFile = gstrAplPath & Trim(HikisuuArray(1))
                                End If
                            Case "teach", "Teach", "TEACH"
                                If FileExists(Trim(HikisuuArray(1))) Then
                                    gstrTeachFile = Trim(HikisuuArray(1))
                                ElseIf FileExists(gstrAplPath & Trim(HikisuuArray(1))) Then
                                    gstrTeachFile = gstrAplPath & Trim(HikisuuArray(1))
                                End If

                            Case "jkantan", "Jkantan", "JKantan", "JKANTAN"

                                If FileExists(Trim(HikisuuArray(1))) Then
                                    gstrJKantanFile = Trim(HikisuuArray(1))
                                ElseIf FileExists(gstrAplPath & Trim(HikisuuArray(1))) Then
                                    gstrJKantanFile = gstrAplPath & Trim(HikisuuArray(1))
                                End If

                            ' An INIT entry sets gintGakujiFFLG to 1, so the flag stays 0 only
                            ' when no INIT line is read.
                            Case "init", "Init", "INIT"
                                If HikisuuArray(1) = "auto" Or HikisuuArray(1) = "Auto" Or HikisuuArray(1) = "AUTO" Then
                                    gintGakujiFFLG = 1
                                Else
                                    gintGakujiFFLG = 1
                                End If
                            ' GOUT replaces the default output name only when the named file
                            ' already exists.
                            Case "gout", "Gout", "GOut", "GOUT"
                                If FileExists(Trim(HikisuuArray(1))) Then
                                    gstrGoutFile = Trim(HikisuuArray(1))
                                ElseIf FileExists(gstrAplPath & Trim(HikisuuArray(1))) Then
                                    gstrGoutFile = gstrAplPath & Trim(HikisuuArray(1))
                                End If

                        End Select

                    End If

                Loop
                FileClose(fnum)

                '----
                '２　自分書き換え
                '
                '----
                fnum = FreeFile()
                ' Output mode truncates the ini. The rewrite starts with INIT=AUTO and writes each
                ' found path, possibly now prefixed with gstrAplPath, under its upper-case key.
                ' GOUT is always written because its value is never blank.
                FileOpen(fnum, PathWk, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
                PrintLine(fnum, "INIT=AUTO")
                If gstrClassFile <> "" Then PrintLine(fnum, "CLASS=" & gstrClassFile)
                If gstrRoomFile <> "" Then PrintLine(fnum, "ROOM=" & gstrRoomFile)
                If gstrLessonFile <> "" Then PrintLine(fnum, "LESSON=" & gstrLessonFile)
                If gstrTeachFile <> "" Then PrintLine(fnum, "TEACH=" & gstrTeachFile)
                If gstrJKantanFile <> "" Then PrintLine(fnum, "JKANTAN=" & gstrJKantanFile)
                'Ver2020ここから
                If gstrGoutFile <> "" Then PrintLine(fnum, "GOUT=" & gstrGoutFile)
                'Ver2020ここまで

                FileClose(fnum)

                ''Ver2020ここから以下を追加
                ChDir(gstrSavedFolder)
                'Ver2020ここまで追加

                'Ver2020ここから以下を追加
                ReDim Preserve InRoom2020(Define.gintRoom + 1)
                'Ver2020ここまで追加
                Exit Sub

            Catch exc As Exception
                ' A failure while reading or rewriting lands here and skips the resize. The file
                ' is still closed and the folder restored below.
                System.Windows.Forms.MessageBox.Show(mdi2020.Instance, PathWk & "ファイルが開けません。ファイルの内容が壊れています", "学事システム出力設定ファイル読み込みエラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)


            End Try

        Catch exc As Exception
            ' Errors outside the inner block are discarded silently, and the sub then falls
            ' through to the same close and folder restore.
            Err.Clear()

        End Try
        FileClose(fnum)

        '以下を追
        ChDir(gstrSavedFolder)


    End Sub
    '----------------------------------------
    '機能：　学推ＦＬＧ　INTを○×に
    '
    '入力：　wkint  0-5
    '
    '----------------------------------------
    Friend Function GakkoFLG_from_Int(ByVal wkint As Integer) As String
        ' The marker sits at a fixed column of a string padded with ideographic spaces, so listed
        ' levels line up. Any value outside 0-5 gives the 他 marker at the end.
        Select Case wkint
            Case 0
                Return "　　　　　　"
            Case 1
                Return "小　　　　　"
            Case 2
                Return "　中　　　　"
            Case 3
                Return "　　高　　　"
            Case 4
                Return "　　　高専　　"
            Case 5
                Return "　　　　大　"

            Case Else
                Return "　　　　　他"
        End Select
    End Function

    '-----------------------------------------
    '機能：学推フラグをINTに
    '入力：　wkstr
    '処理：　null?なら0,""なら0,
    '　小なら1,中なら2,高なら3,高専なら4,大なら5, その他は6
    '出力：0-6
    '------------------------------------------
    Friend Function GakkoFLG_to_Int(ByVal wkstr As String) As Short
        ' Comparing a string with Nothing treats Nothing and "" alike, so both skip to the final
        ' Return 0. A blank-only string passes, and its Trim gives "" and so 0. Trim also strips
        ' ideographic spaces, so the output of GakkoFLG_from_Int(3) maps back to 3.
        If wkstr <> Nothing Then
            Try
                Select Case wkstr.Trim

                    Case ""
                        Return 0
                    Case "小"
                        Return 1
                    Case "中"
                        Return 2
                    Case "高"
                        Return 3
                    Case "高専"
                        Return 4
                    Case "大"
                        Return 5
                    Case Else
                        Return 6
                End Select
            Catch exc As Exception
                Return 0
            End Try
        End If
        Return 0
    End Function

    '---------------------------------
    '処理内容:CrLfすべてカットしたstr返し
    '---------------------------------
    Public Function fstrCRcut(ByRef strIN As String, Optional ByVal size As Integer = 0) As String
        ' strIN is ByRef, so the caller's variable is also replaced by the cleaned, padded text.
        ' An empty or Nothing input returns "" unpadded even when size is given.
        If strIN = "" OrElse strIN Is Nothing Then
            fstrCRcut = ""
            Exit Function
        End If
        strIN = strIN.Replace(vbLf, "").Replace(vbCr, "")
        ' PadRight only lengthens the text: "ab" & vbCrLf & "cd" with size 6 becomes "abcd  ",
        ' while text longer than size is left as is. A negative size throws.
        If size <> 0 Then strIN = strIN.PadRight(size)
        Return strIN
    End Function


End Module
