' Reads and writes comma-separated text files of rooms, lesson names and teachers that feed the
' module's global tables. subRoomGet reads a file line by line and hands each nonblank line to
' subRoomGetPP, which cleans the line, splits it into up to nine fields and appends a new Room
' entry while growing gintRoom. subRoomPut writes the selected rooms back in the same field order.
' RoomValidation can fold classes gathered from Class_Renamed into Room after asking the user, and
' subTeachGet loads teachers and links them to classes by name. After each load InRoom2020 or
' InTeach2020 is resized to the new count, so those arrays stay in step with gintRoom and
' gintTeach.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module fileinout
	
	
    ''' <summary>
    ''' Writes one line for each lesson picked in prin.WKintPrnOptLesson, where element 0 holds the
    ''' count and elements 1 to count hold Lesson indexes, then optionally one line per Sentaku
    ''' entry. outString(8) is cleared but never set, so every line ends with an empty ninth field.
    ''' </summary>
    Public Sub subKamPut(ByVal sFilename As String)
        Dim strPathName As String
        Dim strdata As String
        Dim ss As Integer
        Dim ii, i As Integer
        Dim j As Integer
        Dim strCurDir As String
        Dim intNextIndex As Integer


        ' An empty result means no target path was obtained, and nothing is written.
        strPathName = fstrGetPathName(-8, sFilename)
        If strPathName = "" Then Exit Sub

        strCurDir = VB.FileSystem.CurDir()
        ' FreeFile gives the next unused file number, and every later write and close must use
        ' that same number.
        intNextIndex = VB.FileSystem.FreeFile

        VB.FileSystem.FileOpen(intNextIndex, strPathName, OpenMode.Output)

        Dim outString(8) As String


        If prin.WKintPrnOptLesson(0).iNum > 0 Then
            For ii = 1 To prin.WKintPrnOptLesson(0).iNum
                j = prin.WKintPrnOptLesson(ii).iNum
                ' Clearing before each row keeps a value from the previous row out of any field
                ' this row leaves unset.
                Array.Clear(outString, 0, outString.Length)
                outString(0) = Trim(Lesson(j).strZoku2)
                outString(1) = Trim(Lesson(j).strName)
                outString(2) = Trim(Lesson(j).strName1)
                outString(3) = Trim(Lesson(j).strName2)
                outString(4) = Trim(Lesson(j).strZoku1)
                ' An intRoom of zero or less means no room is assigned, so the room column is left
                ' empty.
                If Lesson(j).intRoom > 0 Then
                    outString(5) = Trim(Room(Lesson(j).intRoom).strName)
                Else
                    outString(5) = ""
                End If
                outString(6) = Trim(Lesson(j).strZoku3)
                ' The colour is written as decimal integer text.
                outString(7) = CStr(Lesson(j).lngColor)
                strdata = Join(outString, ",")
                VB.FileSystem.PrintLine(intNextIndex, strdata)
            Next ii
        End If
        ' Sentaku rows fill only the name and colour columns, and the rest stay empty so column
        ' positions line up with the lesson rows.
        If gintPrnOptLesson(0).FLG = 1 Then
            For i = 1 To gintSJyugyo
                Array.Clear(outString, 0, outString.Length)
                outString(0) = ""
                outString(1) = Trim(Sentaku(i).strName)
                outString(2) = Trim(Sentaku(i).strName1)
                outString(3) = Trim(Sentaku(i).strName2)
                outString(4) = ""
                outString(5) = ""
                outString(6) = ""
                outString(7) = CStr(Sentaku(i).lngColor)
                strdata = Join(outString, ",")
                VB.FileSystem.PrintLine(intNextIndex, strdata)
            Next i
        End If
        VB.FileSystem.FileClose(intNextIndex)
        ' Restores the working directory captured before the file was opened.
        ChDir(strCurDir)

        ' The confirmation appears only when GBolTextFile is set.
        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, "科目名などのデータを書き出しました", "科目名出力")
        End If
        On Error GoTo 0
        Exit Sub

    End Sub
	
	
    Public Sub subRoomGet(ByVal sFilename As String)

        Dim ii As Integer
        Dim strdata As String
        Dim strCurDir As String
        Dim intNextIndex As Integer
        Dim strFileNmae As String
        Dim intRoomsave As Integer

        ' The saved count is what ErrorHandler writes back if a line fails partway through the
        ' file.
        intRoomsave = gintRoom

        strCurDir = VB.FileSystem.CurDir()
        'エラートラップ
        On Error GoTo __ETRAP


        strFileNmae = sFilename
        intNextIndex = VB.FileSystem.FreeFile
        VB.FileSystem.FileOpen(intNextIndex, strFileNmae, OpenMode.Input)
        ' From here on, errors go to ErrorHandler and report a corrupt file rather than one that
        ' cannot be opened.
        On Error GoTo ErrorHandler
        Dim sLine As String

        Do While Not VB.FileSystem.EOF(intNextIndex)
            strdata = VB.FileSystem.LineInput(intNextIndex)

            If strdata <> "" Then
                sLine = strdata
                ' sLine is ByRef and comes back cleaned. No CLS_REF is given, so new rooms take a
                ' clone of gintKihon.iNM as their option grid.
                subRoomGetPP(sLine)
            End If
        Loop
        VB.FileSystem.FileClose(intNextIndex)
        ChDir(strCurDir)
        ' An upper bound of gintRoom+1 gives slots 0 to gintRoom+1. Preserve keeps existing
        ' entries, and the loop gives any slot whose DDHH is Nothing a fresh TblIN2020.
        ReDim Preserve InRoom2020(gintRoom + 1)
        For ii = 0 To InRoom2020.Length - 1

            If InRoom2020(ii).DDHH Is Nothing Then
                InRoom2020(ii) = New TblIN2020(True)
            End If

        Next ii
        GC.Collect()
        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MessageBox.Show(mdi2020.Instance, "教室データファイルが読み込めません。ファイルの内容が壊れています", "教室データファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        gintRoom = intRoomsave
        ' Resume clears the error state and jumps to ErrorClose, which closes the file number and
        ' restores the directory.
        Resume ErrorClose

        'エラートラップ
__ETRAP:
        MessageBox.Show(mdi2020.Instance, strFileNmae & "ファイルが開けません。", "教室ファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume ErrorClose
ErrorClose:

        VB.FileSystem.FileClose(intNextIndex)
        ChDir(strCurDir)

    End Sub
	
	
    ''' <summary>
    ''' Parses one room line and appends it to Room when no existing room matches. When CLS_REF is a
    ''' tblClass, it supplies the option grid and colour for the new room.
    ''' </summary>
    Public Sub subRoomGetPP(ByRef strAA As String, Optional ByRef CLS_REF As Object = Nothing)

        Dim CR As New RoomLineData()
        Dim Class_local As tblClass

        Dim I As Integer
        Dim jj As Integer

        Dim intOpt As Integer(,)
        Dim lngColor As Integer
        Dim intLen As Integer = 1
        With CR
            '教室名のリーダーとリーディーアフターを削除
            .strShukusyou = ""


            If CLS_REF IsNot Nothing AndAlso TypeOf CLS_REF Is tblClass Then
                Class_local = CType(CLS_REF, tblClass)
                intOpt = Class_local.iOPT.iNM
                lngColor = Class_local.lngColor
            End If
            ' Cloning gives the new room its own grid rather than one shared with gintKihon.
            If intOpt Is Nothing Then
                intOpt =
                CType(gintKihon.iNM.Clone(), Integer(,))
            End If

            ' Tabs become spaces. ASCII, right and left curly double quotes also become spaces,
            ' because Join with no delimiter uses a space, and Trim removes spaces only at the
            ' ends. Example: a quoted room name followed by ",x" becomes "Lab 1 ,x", so field 0
            ' keeps a trailing space.
            .strList = Split(strAA, vbTab)
            strAA = Trim(Join(.strList, " "))
            .strList = Split(strAA, ControlChars.Quote)
            strAA = Trim(Join(.strList))
            .strList = Split(strAA, ChrW(&H201D))
            strAA = Trim(Join(.strList))
            .strList = Split(strAA, ChrW(&H201C))
            strAA = Trim(Join(.strList))
            '手入力アイテム途中でsplit　2020.5.5
            .strList = Split(strAA, "," _
                     , 9)

            ' Split stops at nine pieces, so commas after the eighth stay inside the last field.
            ' .ii is the field count minus one.
            .ii = UBound(.strList)

            ' With one or two fields, the short name is field 0 when it is nonempty. With three or
            ' more, it is field 1 when that is nonempty. Otherwise it stays empty, and any
            ' exception here leaves without adding a room.
            Try
                '科目クラス列の１行目が空欄ではなくかつロングネームでない場合略称とする
                If .strList(0) <> "" AndAlso .ii <= 1 Then
                    .strShukusyou = .strList(0)
                    '科目クラス列ロングネームの２行目が空欄ではない場合は略称とする
                ElseIf .ii > 1 AndAlso .strList(1) <> "" Then
                    .strShukusyou = .strList(1)
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            If .ii >= 0 Then

                ' A line needs at least two fields to be added. The search predicate is a method
                ' of CR, which carries the short name and fields set above.
                If .strList IsNot Nothing AndAlso .ii > 0 AndAlso
                Array.FindIndex(Room, AddressOf CR.exKyosituFINDFunc) = -1 Then ' 教室名の登録数インクリメント
                    ' Incrementing before ReDim Preserve makes the new upper bound equal the new
                    ' room's index, which is also stored in intNum.
                    gintRoom = gintRoom + 1
                    '教室名領域の拡張
                    ReDim Preserve Room(gintRoom)

                    Room(gintRoom) = New tblClass(True)
                    Room(gintRoom).intNum = gintRoom '教室番号保存
                    Room(gintRoom).strName1 = ""
                    Room(gintRoom).strName2 = ""
                    Room(gintRoom).strZoku1 = ""
                    Room(gintRoom).strZoku2 = ""
                    Room(gintRoom).strZoku3 = ""
                    Room(gintRoom).strZoku4 = ""
                    ' These defaults stand for any fields the line lacks: length 1, no room, and
                    ' blank names.
                    Room(gintRoom).intLEN = 1
                    Room(gintRoom).intRoom = 0
                    If .ii >= 0 Then
                        ' Field 0 fills strZoku2 and strName. Field 1 then overwrites strName, and
                        ' since two fields are required here, that always happens.
                        Room(gintRoom).strZoku2 = .strList(0) '具体名として教室名を格納
                        Room(gintRoom).strName = .strList(0) '具体名として教室名を格納

                        If .ii >= 1 Then
                            Room(gintRoom).strName = .strList(1) '具体名として教室名を格納
                            If .ii >= 2 Then
                                Room(gintRoom).strName1 = .strList(2) '具体名として教室名を格納
                                If .ii >= 3 Then
                                    Room(gintRoom).strName2 = .strList(3) '具体名として教室名を格納

                                    If .ii >= 4 Then
                                        ' Field 4 is stored in full-width form, using StrConv with
                                        ' Japanese locale 1041.
                                        Room(gintRoom).strZoku1 = StrConv(Trim(.strList(4)), VbStrConv.Wide, 1041)

                                        If .ii >= 5 Then

                                            ' A non-numeric field 5 leaves intLEN at 1.
                                            If Int32.TryParse(.strList(5), intLen) Then
                                                Room(gintRoom).intLEN = intLen
                                            End If

                                            If .ii >= 6 Then

                                                Room(gintRoom).strZoku4 = .strList(6)
                                                If .ii >= 7 Then

                                                    Room(gintRoom).strZoku3 = .strList(7)
                                                    If .ii >= 8 Then
                                                        ' intLen is reused as the parse target for the
                                                        ' colour. A failed parse leaves lngColor unchanged.
                                                        If Int32.TryParse(.strList(8), intLen) Then
                                                            Room(gintRoom).lngColor = intLen
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    Room(gintRoom).intSchool = GintGakkoFLG
                    ' Cloning again keeps each room's grid separate from the source grid.
                    Room(gintRoom).iOPT.iNM = intOpt.Clone()
                    ' A colour from CLS_REF overrides field 8.
                    If TypeOf CLS_REF Is tblClass Then Room(gintRoom).lngColor = lngColor
                    '科目クラス列ロングネームの3行目が空欄の場合、科目クラス列ロングネームの1行目をもってくる
                    If Trim(Room(gintRoom).strName1) = "" Then Room(gintRoom).strName1 = Trim(Room(gintRoom).strName)
                    ' Example: the line "R1,Science Room" gives strZoku2 "R1", strName and
                    ' strName1 "Science Room", strName2 its half-width form, and intLEN 1.
                    If Trim(Room(gintRoom).strName2) = "" Then Room(gintRoom).strName2 = StrConv(Trim(Room(gintRoom).strName), VbStrConv.Narrow, 1041)
                End If

            End If

        End With
    End Sub
    ''' <summary>
    ''' Reports through the ByRef Replace, which is set only to True and only when the user accepts.
    ''' Otherwise the caller's value is untouched.
    ''' </summary>
    Public Function RoomValidation(ByRef Replace As Boolean) As Boolean
        Dim ListRoom As ArrayList

        With New classRoom(Nothing)
            .ListClass = New ArrayList(New tblClass() {})

            ' The ArrayList copy lets new entries be appended before Room is rebuilt.
            ListRoom = New ArrayList(Room)
            ' Each element of Class_Renamed goes through AddClass, which is what fills ListClass.
            Array.ForEach(Class_Renamed, AddressOf .AddClass)
            .strTarget = ""
            If .ListClass IsNot Nothing AndAlso .ListClass.Count > 0 Then
                ' With more than four classes, only the first four are named and "...ほか" is
                ' appended to keep the dialog short. Both branches drop the final character that
                ' the list methods leave on strTarget.
                If .ListClass.Count > 4 Then
                    Array.ForEach(CType(.ListClass.GetRange(0, 4).ToArray(GetType(tblClass)), tblClass()), AddressOf .AddList)
                    .strTarget = .strTarget.Remove(.strTarget.Length - 1)
                    .strTarget = .strTarget & "...ほか"
                Else
                    Array.ForEach(CType(.ListClass.ToArray(GetType(tblClass)), tblClass()), AddressOf .AddListAll)
                    .strTarget = .strTarget.Remove(.strTarget.Length - 1)
                End If
                If MessageBox.Show(mdi2020.Instance, "教室に登録されていない以下のクラスを検出しました。教室に追加しますか？" _
                                   & vbCrLf & "対象：" & .strTarget, "追加の確認", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Replace = True
                    ListRoom.AddRange(.ListClass)
                    ' The count grows by the added classes only. The blank tblClass appended next
                    ' is not counted, so if Room entered with upper bound gintRoom, the blank
                    ' lands at gintRoom+1.
                    gintRoom = gintRoom + .ListClass.Count

                    ListRoom.Add(New tblClass(True))


                End If
            End If

            ' Room is rebuilt from ListRoom on every call, whether or not anything was added.
            Room = CType(ListRoom.ToArray(GetType(tblClass)), tblClass())
            ' InRoom2020 is resized and filled the same way as after subRoomGet.
            ReDim Preserve InRoom2020(gintRoom + 1)
            ReDim Preserve InRoom2020(gintRoom + 1)

            For ii As Integer = 0 To InRoom2020.Length - 1

                If InRoom2020(ii).DDHH Is Nothing Then InRoom2020(ii) = New TblIN2020(True)

            Next
            GC.Collect()
        End With

    End Function
	
    ''' <summary>
    ''' Writes the rooms picked in prin.WKintPrnOptRoom, where element 0 holds the count, as one
    ''' line of nine fields each.
    ''' </summary>
    Public Sub subRoomPut(ByVal sFilename As String)

        Dim strPathName As String


        strPathName = fstrGetPathName(-8, sFilename)
        If strPathName = "" Then Exit Sub

        Dim ii As Integer
        Dim strdata As String
        Dim strCurDir As String
        Dim intNextIndex As Integer
        Dim j As Integer

        strCurDir = VB.FileSystem.CurDir()
        'エラートラップ
        On Error GoTo __ETRAP


        intNextIndex = VB.FileSystem.FreeFile

        VB.FileSystem.FileOpen(intNextIndex, strPathName, OpenMode.Output)
        ' From here on, errors report a write failure rather than an open failure.
        On Error GoTo ErrorHandler

        Dim outString(8) As String

        If prin.WKintPrnOptRoom(0).iNum > 0 Then
            For ii = 1 To prin.WKintPrnOptRoom(0).iNum
                j = prin.WKintPrnOptRoom(ii).iNum
                Array.Clear(outString, 0, outString.Length)
                outString(0) = Trim(Room(j).strZoku2)
                outString(1) = Trim(Room(j).strName)
                outString(2) = Trim(Room(j).strName1)
                outString(3) = Trim(Room(j).strName2)
                outString(4) = Trim(Room(j).strZoku1)
                ' Every field is at the position subRoomGetPP reads it from.
                outString(5) = Trim(CStr(Room(j).intLEN))
                outString(6) = Trim(Room(j).strZoku4)
                outString(7) = Trim(Room(j).strZoku3)
                ' Nine fields match subRoomGetPP's nine-way split exactly, so a written file reads
                ' back field for field.
                outString(8) = CStr(Room(j).lngColor)
                strdata = Join(outString, ",")
                VB.FileSystem.PrintLine(intNextIndex, strdata)
            Next ii

        End If
        VB.FileSystem.FileClose(intNextIndex)
        ChDir(strCurDir)

        If GBolTextFile = True Then
            MessageBox.Show(mdi2020.Instance, "教室名などのデータを書き出しました", "教室名出力")
        End If
        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MessageBox.Show(mdi2020.Instance, "教室データファイルが書き込めません。", "教室データファイル書き込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume ErrorClose

        'エラートラップ
__ETRAP:
        MessageBox.Show(mdi2020.Instance, strPathName & "ファイルが開けません。", "教室ファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume ErrorClose
ErrorClose:
        ' Both error paths end here, closing the file number and restoring the directory.
        VB.FileSystem.FileClose(intNextIndex)
        ChDir(strCurDir)
        On Error GoTo 0
        Exit Sub


    End Sub
	
    ''' <summary>
    ''' Loads teacher lines through subTeachGetPP, resizes InTeach2020 to the new gintTeach, then
    ''' links teachers to classes.
    ''' </summary>
    Public Sub subTeachGet(ByVal sFilename As String)


        Dim ii, jj, kk As Integer
        Dim strdata As String
        Dim strCurDir As String
        Dim intNextIndex As Integer
        Dim strFileNmae As String

        Dim intTeachsave As Integer

        intTeachsave = gintTeach
        strCurDir = VB.FileSystem.CurDir()
        Dim sLine As String

        'エラートラップ
        On Error GoTo __ETRAP

        strFileNmae = sFilename
        intNextIndex = VB.FileSystem.FreeFile
        VB.FileSystem.FileOpen(intNextIndex, strFileNmae, OpenMode.Input)
        ' From here on, errors report a corrupt file and restore gintTeach, which also skips the
        ' class linking below.
        On Error GoTo ErrorHandler


        Do While Not VB.FileSystem.EOF(intNextIndex)
            strdata = VB.FileSystem.LineInput(intNextIndex)

            If strdata <> "" Then
                sLine = strdata
                subTeachGetPP(sLine, Nothing)
            End If
        Loop
        VB.FileSystem.FileClose(intNextIndex)
        ChDir(strCurDir)
        ReDim Preserve InTeach2020(gintTeach + 1)
        For ii = 0 To InTeach2020.Length - 1
            If InTeach2020(ii).DDHH Is Nothing Then InTeach2020(ii) = New TblIN2020(True)
        Next ii
        GC.Collect()
        ' Linking runs only when classes exist. Both names are trimmed and made half-width, so
        ' "３Ａ" and "3A" match. On the first matching class, the teacher gets that class index and
        ' the class gets the teacher's name. If several teachers name the same class, the last
        ' one's name stays in strZoku3.
        If gintClass > 0 Then
            For kk = 1 To gintTeach
                For jj = 1 To gintClass
                    If StrConv(Trim(Teach(kk).strZoku3), VbStrConv.Narrow, 1041) _
                        = StrConv(Trim(Class_Renamed(jj).strName), VbStrConv.Narrow, 1041) Then
                        Teach(kk).intRoom = jj
                        Class_Renamed(jj).strZoku3 = Trim(Teach(kk).strName)
                        Exit For
                    End If
                Next jj
            Next kk

        End If

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MessageBox.Show(mdi2020.Instance, "先生データファイルが読み込めません。ファイルの内容が壊れています", "データファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Restores the teacher count saved on entry.
        gintTeach = intTeachsave
        Resume ErrorClose

        'エラートラップ
__ETRAP:
        MessageBox.Show(mdi2020.Instance, strFileNmae & "ファイルが開けません。", "ファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Resume ErrorClose
ErrorClose:

        VB.FileSystem.FileClose(intNextIndex)
        ChDir(strCurDir)


    End Sub

End Module
