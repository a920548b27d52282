''' <summary>
''' Reads and writes the class and subject lists as comma-separated text. subClassGetPP and
''' subKamGetPP each turn one text line into a new record, appended to the shared Class_Renamed/Room
''' or Lesson arrays. Each append bumps the global counter gintClass, gintRoom or gintLesson, and
''' the record takes its option table from gintKihon unless a template record is passed. subKamGet
''' runs subKamGetPP over every non-empty line of a file, then sizes InLesson2020 to match.
''' subClassPut writes the classes listed in WKintPrnOptClass back out in the seven-field layout
''' that subClassGetPP reads; because subject lines name their room, Room must be filled before
''' subjects are parsed for that link to be made.
''' </summary>
Module fileinout
    ''' <summary>
    ''' Parses one class line and rewrites strAA in place with the cleaned text; iR = 1 also appends
    ''' a Room record with the same fields. CLS_REF supplies the option table and colour only when
    ''' it is a tblClass, and any other object is ignored just as Nothing is.
    ''' </summary>
    Public Sub subClassGetPP(ByRef strAA As String, iR As Integer, Optional ByRef CLS_REF As Object = Nothing)
        Dim i As Integer
        Dim m As Object
        '---------------------------------------------------------------------------------------
        Dim cls As tblClass = Nothing   'add 10.2.2008
        Dim clsNum(,) As Integer = Nothing   'add 1.12.2008
        Dim clsCOLOR As Integer   'add 1.12.2008
        Dim n As Integer        'add 1.12.2008
        '---------------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------------
        'add start 10.2.2008
        'クラスオプションを任意で渡すことを可能にする。
        If Not (CLS_REF Is Nothing) Then
            If TypeOf CLS_REF Is tblClass Then   'vers 1.24.5.7 INSERT
                cls = CLS_REF
                clsNum = cls.iOPT.iNM
                clsCOLOR = cls.lngColor
            End If   'vers 1.24.5.7 INSERT
        End If
        ' Without a template the defaults come from gintKihon. A template's table is used directly
        ' here, but each stored record gets its own Clone below, so records never share one array.
        If clsNum Is Nothing Then clsNum = gintKihon.iNM.Clone()
        'add end   10.2.2008
        '---------------------------------------------------------------------------------------------------

        '\の変換
        m = Split(strAA, vbTab)
        ' Tabs, straight double quotes and the curly quotes U+201D and U+201C are each replaced by
        ' a space, since Join uses a space by default. Only the line's two ends are trimmed, so a
        ' quoted line such as "A","B" becomes A , B and splits into "A " and " B".
        strAA = Trim(Join(m))

        '"の変換
        m = Split(strAA, """")
        strAA = Trim(Join(m))

        'コンマの変換
        m = Split(strAA, ChrW(&H201D))
        strAA = Trim(Join(m))

        'ブロックの変換
        m = Split(strAA, ChrW(&H201C))
        strAA = Trim(Join(m))


        'フィールドに分解
        m = Split(strAA, ",", 8)
        ' At most eight fields are split off, so any further commas stay inside the last one. A
        ' line with no comma gives n = 0 and is taken as a bare class name.
        n = UBound(m)
        If n >= 0 Then
            gintClass = gintClass + 1
            'add start 20161020 
            ReDim Preserve Class_Renamed(gintClass)
            Class_Renamed(gintClass) = New tblClass(True)
            'add end   20161020 

            Class_Renamed(gintClass).intNum = gintClass
            Class_Renamed(gintClass).strName1 = ""
            Class_Renamed(gintClass).strName2 = ""
            Class_Renamed(gintClass).optMASK = 0
            Class_Renamed(gintClass).strZoku1 = ""
            Class_Renamed(gintClass).strZoku2 = ""
            Class_Renamed(gintClass).strZoku3 = ""
            Class_Renamed(gintClass).strZoku4 = ""
            ' Room records are appended in step with classes only when iR = 1, so gintRoom falls
            ' behind gintClass when calls mix iR values.
            If iR = 1 Then      '教室情報取得
                gintRoom = gintRoom + 1
                'add start 20161020 
                ReDim Preserve Room(gintRoom)
                Room(gintRoom) = New tblClass(True)
                'add end   20161020

                Room(gintRoom).intNum = gintRoom
                Room(gintRoom).strName1 = ""
                Room(gintRoom).strName2 = ""
                Room(gintRoom).strZoku1 = ""
                Room(gintRoom).strZoku2 = ""
                Room(gintRoom).strZoku3 = ""
                Room(gintRoom).strZoku4 = ""
            End If
            If n = 0 Then
                Class_Renamed(gintClass).strName = m(0)
                If iR = 1 Then Room(gintRoom).strName = m(0)
            ElseIf n > 0 Then
                ' With two or more fields, the first is the group and only a fallback name,
                ' because field 1 overwrites it. Example: "G1,1-A" gives group G1, name 1-A, and
                ' blank name1 and name2, which are filled in below.
                Class_Renamed(gintClass).strZoku2 = m(0)    'クラスグループ
                Class_Renamed(gintClass).strName = m(0)     'クラス名
                If iR = 1 Then
                    Room(gintRoom).strZoku2 = m(0)    'クラスグループ
                    Room(gintRoom).strName = m(0)     'クラス名
                End If

                If n >= 1 Then
                    Class_Renamed(gintClass).strName = m(1)
                    If iR = 1 Then Room(gintRoom).strName = m(1)
                End If
                If n >= 2 Then
                    Class_Renamed(gintClass).strName1 = m(2)
                    If iR = 1 Then Room(gintRoom).strName1 = m(2)
                End If
                If n >= 3 Then
                    Class_Renamed(gintClass).strName2 = m(3)
                    If iR = 1 Then Room(gintRoom).strName2 = m(3)
                End If
                If n >= 4 Then
                    ' Only the attribute field is trimmed, and it is converted to full-width using
                    ' the Japanese locale 1041.
                    Class_Renamed(gintClass).strZoku1 = StrConv(Trim(m(4)), VbStrConv.Wide, 1041)
                    If iR = 1 Then Room(gintRoom).strZoku1 = StrConv(Trim(m(4)), VbStrConv.Wide, 1041)
                End If
                If n >= 5 Then
                    Class_Renamed(gintClass).strZoku3 = m(5)    '備考
                    If iR = 1 Then Room(gintRoom).strZoku3 = m(5)    '備考
                End If
                If n >= 6 Then
                    ' The colour text is converted implicitly to an integer, so non-numeric text
                    ' raises a conversion error that goes to whatever handler the caller has
                    ' active.
                    Class_Renamed(gintClass).lngColor = m(6)
                    If iR = 1 Then Room(gintRoom).lngColor = m(6)
                End If
            End If

            Class_Renamed(gintClass).intLEN = 1
            Class_Renamed(gintClass).intRoom = 0
            Class_Renamed(gintClass).intSchool = GintGakkoFLG
            Class_Renamed(gintClass).iOPT.iNM = clsNum.Clone()
            ' The file's colour survives only when no tblClass template is passed and the line has
            ' all seven fields; otherwise clsCOLOR applies, which is 0 without a template. The
            ' Room copy keeps the file colour, because this override touches the class only.
            If TypeOf CLS_REF Is tblClass OrElse n < 6 Then Class_Renamed(gintClass).lngColor = clsCOLOR
            ' Blank display names fall back to the trimmed name for strName1 and to its half-width
            ' form for strName2.
            If Trim(Class_Renamed(gintClass).strName1) = "" Then Class_Renamed(gintClass).strName1 = Trim(Class_Renamed(gintClass).strName)
            If Trim(Class_Renamed(gintClass).strName2) = "" Then Class_Renamed(gintClass).strName2 = StrConv(Trim(Class_Renamed(gintClass).strName), VbStrConv.Narrow, 1041)
            If iR = 1 Then
                Room(gintRoom).intLEN = 1
                Room(gintRoom).intRoom = 0
                Room(gintRoom).intSchool = GintGakkoFLG
                Room(gintRoom).iOPT.iNM = clsNum.Clone()
                If Trim(Room(gintRoom).strName1) = "" Then Room(gintRoom).strName1 = Trim(Room(gintRoom).strName)
                If Trim(Room(gintRoom).strName2) = "" Then Room(gintRoom).strName2 = StrConv(Trim(Room(gintRoom).strName), VbStrConv.Narrow, 1041)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes the selected classes as text. WKintPrnOptClass(0).iNum holds the count, and entries 1
    ''' to that count hold the class indices.
    ''' </summary>
    Public Sub subClassPut(sFilename As String)
        Dim i As Integer
        ' An empty path from fstrGetPathName cancels the export before any file is opened.
        Dim sCurrentPathPrn As String = fstrGetPathName(-8, sFilename)
        If sCurrentPathPrn = "" Then Exit Sub
        '-----------------------------------------------------------------------------------
        Dim n As Integer
        Dim strAA As String     'add 31.1.2009
        Dim m As String
        Dim p As Integer
        Dim w() As String = New String(6) {}  'add 31.1.2009

        m = CurDir()
        ' ERR_1 reports that the file could not be opened and ERR_0 covers errors while writing.
        ' Both resume at ERR_2, which closes the handle and restores the working directory saved
        ' in m.
        On Error GoTo ERR_1
        p = FreeFile()
        FileOpen(p, sCurrentPathPrn, OpenMode.Output)
        On Error GoTo ERR_0

        If WKintPrnOptClass(0).iNum > 0 Then
            For i = 1 To WKintPrnOptClass(0).iNum
                n = WKintPrnOptClass(i).iNum
                Array.Clear(w, 0, w.Length)   'add 31.1.2009 データクリア
                w(0) = Trim(Class_Renamed(n).strZoku2)
                w(1) = Trim(Class_Renamed(n).strName)
                w(2) = Trim(Class_Renamed(n).strName1)
                w(3) = Trim(Class_Renamed(n).strName2)
                w(4) = Trim(Class_Renamed(n).strZoku1)
                w(5) = Trim(Class_Renamed(n).strZoku3)
                w(6) = Class_Renamed(n).lngColor
                ' The seven fields are group, name, name1, name2, attribute, note and colour,
                ' matching the n = 6 layout of subClassGetPP. A comma inside a value would shift
                ' the fields when the file is read back.
                strAA = Join(w, ",")
                PrintLine(p, strAA)
            Next
        End If

        FileClose(p)
        ChDir(m)
        ' The confirmation appears only when GBolTextFile is set, while errors are reported
        ' regardless.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, "クラス名などのデータを書き出しました", "クラス名出力")
        End If
        '------------------------------------------------------------------------------
        On Error GoTo 0
        Exit Sub

ERR_0:
        MessageBox.Show(mdi2020.Instance, "クラスデータファイルが書き込めません。", "クラスデータファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Resume ERR_2
ERR_1:
        MessageBox.Show(mdi2020.Instance, sCurrentPathPrn & "ファイルが開けません。", "クラスファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Resume ERR_2
ERR_2:
        FileClose(p)
        ChDir(m)
        On Error GoTo 0
    End Sub    '///add 5.7.2011 end------------------------------
    'vers 1.24.5.7 ==============================================================
    'add start 20150930
    Public Sub subKamGet(sFilename As String)

        Dim n As Integer
        Dim strAA As String     'add 31.1.2009

        Dim i As Integer
        Dim h As String
        Dim p As Integer
        ' Loads a subject file line by line. The lesson count is saved so that a read error after
        ' some lines were appended can put gintLesson back to its value before the load.
        Dim saveGintLesson As Integer = gintLesson    'add 14.9.2009

        h = CurDir()
        On Error GoTo ERR_1

        strAA = sFilename

        p = FreeFile()
        FileOpen(p, strAA, OpenMode.Input)

        On Error GoTo ERR_0

        ' Empty lines are skipped and every other line becomes one new Lesson entry. Errors raised
        ' inside subKamGetPP, which has no handler of its own, land in ERR_0 here.
        While Not (EOF(p))
            strAA = LineInput(p)
            If strAA = "" Then
            Else
                subKamGetPP(strAA)
            End If
        End While

        FileClose(p)
        ChDir(h)

        ' InLesson2020 grows to one slot beyond the lesson count while keeping its existing
        ' entries. Any slot whose DDHH is Nothing is initialised, so new lessons get empty
        ' entries. A failed load skips this step and VerifyOPTs_Lessons.
        ReDim Preserve InLesson2020(gintLesson + 1)
        For i = 0 To InLesson2020.Length - 1
            If InLesson2020(i).DDHH Is Nothing Then
                InLesson2020(i) = New TblIN2020(True)
            End If
        Next

        'OPTサイクルの不足を検証し追加　2010.10.26
        VerifyOPTs_Lessons()

        Exit Sub

ERR_0:
        MessageBox.Show(mdi2020.Instance, "科目データファイルが読み込めません。ファイルの内容が壊れています", "科目データファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        ' Only the counter is rolled back, so entries already written into Lesson above the old
        ' count stay in the array.
        gintLesson = saveGintLesson
        Resume ERR_2

ERR_1:
        MessageBox.Show(mdi2020.Instance, strAA & "ファイルが開けません。", "科目ファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Resume ERR_2
ERR_2:
        FileClose(p)
        ChDir(h)
    End Sub


    '科目データ取得(ファイル用）
    Public Sub subKamGetPP(ByRef strAA As String, Optional ByRef LSN_REF As Object = Nothing)
        Dim i As Integer
        Dim j As Integer
        Dim m As Object
        Dim n As Integer
        Dim p As Integer
        '---------------------------------------------------------------------------------------
        Dim lsn As tblLesson = Nothing   'add 1.4.2008
        ' The template rule is the same as in subClassGetPP: a tblLesson in LSN_REF supplies
        ' options and colour, and anything else falls back to gintKihon and colour 0.
        Dim lsnNum(,) As Integer = Nothing   'add 1.12.2008
        Dim lsnCOLOR As Integer   'add 1.12.2008
        '---------------------------------------------------------------------------------------

        '---------------------------------------------------------------------------------------
        'add start 1.4.2008
        '科目オプションを任意で渡すことを可能にする。
        If (LSN_REF IsNot Nothing) Then    'vers 1.24.5.7 REPLASE
            If TypeOf LSN_REF Is tblLesson Then   'vers 1.24.5.7 INSERT
                lsn = LSN_REF
                lsnNum = lsn.iOPT.iNM
                lsnCOLOR = lsn.lngColor
            End If     'vers 1.24.5.7 INSERT
        End If
        If lsnNum Is Nothing Then lsnNum = gintKihon.iNM.Clone()
        'add end   1.4.2008
        '------------------------------------------------------------------------------------

        '\の変換
        m = Split(strAA, vbTab)
        strAA = Trim(Join(m))

        '"の変換
        m = Split(strAA, """")
        strAA = Trim(Join(m))

        'コンマの変換
        m = Split(strAA, ChrW(&H201D))
        strAA = Trim(Join(m))

        'ブロックの変換
        m = Split(strAA, ChrW(&H201C))
        strAA = Trim(Join(m))


        'フィールドに分解
        m = Split(strAA, ",", 8)
        ' A line has up to eight fields: group, name, name1, name2, attribute, room name, note and
        ' colour. Each is read only if all earlier ones exist, so a three-field line sets just
        ' group, name and name1.
        n = UBound(m)
        If n >= 0 Then
            gintLesson = gintLesson + 1
            ReDim Preserve Lesson(gintLesson)      'vers 1.24.5.7 INSERT
            Lesson(gintLesson) = New tblLesson(True)

            Lesson(gintLesson).intNum = gintLesson
            Lesson(gintLesson).strName1 = ""
            Lesson(gintLesson).strName2 = ""
            Lesson(gintLesson).strZoku1 = ""
            Lesson(gintLesson).strZoku2 = "" 'vers 1.24.6.5 INSERT
            Lesson(gintLesson).strZoku3 = ""
            Lesson(gintLesson).optMASK = 0
            Lesson(gintLesson).intRoom = 0
            If n >= 0 Then
                Lesson(gintLesson).strZoku2 = m(0)      '科目グループ
                Lesson(gintLesson).strName = m(0)       '科目名
                If n >= 1 Then
                    Lesson(gintLesson).strName = m(1)

                    If n >= 2 Then
                        Lesson(gintLesson).strName1 = m(2)

                        If n >= 3 Then
                            Lesson(gintLesson).strName2 = m(3)

                            If n >= 4 Then
                                Lesson(gintLesson).strZoku1 = StrConv(Trim(m(4)), VbStrConv.Wide, 1041)
                                If n >= 5 Then
                                    ' A non-empty room field is matched against trimmed Room names
                                    ' from the highest index down, so with duplicate names the
                                    ' last-loaded room wins. The field itself is not trimmed, and
                                    ' no match leaves intRoom at 0. Example: rooms 1 "Lab", 2
                                    ' "Hall" and 3 "Lab" with field "Lab" give intRoom = 3.
                                    If m(5) <> "" And gintRoom > 0 Then
                                        For j = gintRoom To 1 Step -1
                                            If m(5) = Trim(Room(j).strName) Then
                                                Lesson(gintLesson).intRoom = j
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If n >= 6 Then
                                        Lesson(gintLesson).strZoku3 = m(6)
                                    End If
                                    If n >= 7 Then
                                        Lesson(gintLesson).lngColor = m(7)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            Lesson(gintLesson).intLEN = 1
            Lesson(gintLesson).intSchool = GintGakkoFLG
            '-------------------------------------------------------------------------------------
            Lesson(gintLesson).iOPT.iNM = lsnNum.Clone()   'add 1.4.2008
            ' As for classes, the file colour in field 7 is kept only when the line has eight
            ' fields and no tblLesson template is passed; otherwise lsnCOLOR applies.
            If TypeOf LSN_REF Is tblLesson OrElse n < 7 Then Lesson(gintLesson).lngColor = lsnCOLOR   'add 1.12.2008
            '-------------------------------------------------------------------------------------
            If Trim(Lesson(gintLesson).strName1) = "" Then Lesson(gintLesson).strName1 = Trim(Lesson(gintLesson).strName)
            ' Blank name1 and name2 fall back to the trimmed name and its half-width form, as for
            ' classes.
            If Trim(Lesson(gintLesson).strName2) = "" Then Lesson(gintLesson).strName2 = StrConv(Trim(Lesson(gintLesson).strName), VbStrConv.Narrow, 1041)

            '-------------------------------------------------------------------------------------
        End If

    End Sub

End Module
