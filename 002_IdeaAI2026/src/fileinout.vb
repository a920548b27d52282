' Reads and writes the two-column pair table gstrAtoB (row count gintAtoBMAX), lists text
' encodings, opens a Shift_JIS reader, and loads a class data file. The class data file's lines go
' to subClassGetPP, and afterwards the lesson, class and room tables are grown. Each file routine
' saves the current directory first and restores it on every exit. Errors jump via On Error GoTo
' to a label that shows a message box and then resumes at SUBEND, which closes the file handle.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.IO.Path
Partial Module fileinout

    ''' <summary>
    ''' These path and flag globals are not read or written by any routine in this module.
    ''' </summary>
    Public gstrClassFile As String
    Public gstrRoomFile As String
    Public gstrLessonFile As String
    Public gstrTeachFile As String
    Public gstrJKantanFile As String
    Public gstrGoutFile As String
    Public gintGakujiFFLG As Integer
    ' 読込中フラグ（funGetIdeFile / funGetIdeFile2 の再入防止）
    Private ik As Boolean
    Private il As Boolean


    Sub subJIDGet()
        Dim slstSelInit As String
        slstSelInit = CurDir()
        Dim stmpMname As String
        Dim sMfname As String
        Dim iResult As Integer
        Dim fff As Integer
        sMfname = ""
        ' Code 8 picks the file to load; an empty return means nothing was chosen, so the routine
        ' exits before opening anything.
        stmpMname = fstrGetPathName(8, sMfname)
        If stmpMname = "" Then Exit Sub
        'ファイルオープン
        Dim FN As String
        Dim rbuf As String
        Dim L As Object
        Dim ss As String
        On Error GoTo FILEOPENERR
        FN = stmpMname
        iResult = FreeFile()
        FileOpen(iResult, FN, OpenMode.Input)
        On Error GoTo SUBERF ' ##MAKEIDEA##
        fff = 0
        Dim iii As Integer
        iii = 0
        ' gintAtoBMAX is not reset here, so the rows read are appended after any rows already
        ' held.
        Do Until EOF(iResult)
            rbuf = LineInput(iResult)
            ss = rbuf
            ' Each of these Split/Join pairs turns one separator into a space, because Join's
            ' default delimiter is a space. For example "東京,大阪=関西" becomes "東京 大阪=関西", giving the
            ' single row ("東京 大阪", "関西").
            L = Split(ss, vbTab) : ss = Trim(Join(L))
            L = Split(ss, ","c) : ss = Trim(Join(L))
            L = Split(ss, "、"c) : ss = Trim(Join(L))
            L = Split(ss, ":"c) : ss = Trim(Join(L))
            L = Split(ss, "："c) : ss = Trim(Join(L))
            L = Split(ss, ";"c) : ss = Trim(Join(L))
            L = Split(ss, "；"c) : ss = Trim(Join(L))
            L = Split(ss, Chr(&H22)) : ss = Trim(Join(L))
            L = Split(ss, ChrW(&H201D)) : ss = Trim(Join(L)) '”（Shift_JIS &H8168。Chr は日本語コードページでしか通らない）
            L = Split(ss, ChrW(&H201C)) : ss = Trim(Join(L)) '“（Shift_JIS &H8167）
            ' The full-width equals sign is rewritten as "=" so that it splits like the ASCII one.
            L = Split(ss, "＝") : ss = Trim(Join(L, "="))
            ' With a limit of 5, at most five parts are produced; any further "=" stays inside the
            ' last part.
            L = Split(ss, "=", 5, CompareMethod.Text)
            Dim tmpUBL As Integer
            tmpUBL = UBound(L)
            ' Blank lines are skipped. The cap check counts how many rows this line would add,
            ' which is 1 for one or two parts and otherwise the part count minus one.
            If tmpUBL < 0 OrElse ss = "" Then
            ElseIf gintAtoBMAX + If(tmpUBL > 1, tmpUBL, 1) > 30 Then
                ' iii makes the limit message show only once per load. A later line that still
                ' fits under 30 can still be added.
                If iii = 0 Then
                    MessageBox.Show(owner:=mdi2020.Instance, text:="読み込める上限は３０です。これ以降は無視されます", caption:="上限を超えました", buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Asterisk)
                End If
                iii = 1
            Else
                gintAtoBMAX = gintAtoBMAX + 1
                ' A line with no "=" fills only column 1 of a new row.
                If tmpUBL = 0 Then
                    gstrAtoB(gintAtoBMAX, 1) = L(0)
                ElseIf tmpUBL > 0 Then
                    gstrAtoB(gintAtoBMAX, 1) = L(0)
                    gstrAtoB(gintAtoBMAX, 2) = L(1)
                    ' With several keys before the last "=", each key gets its own row sharing the
                    ' final value. For example "a=b=c" first gives row n (a,c) and row n+1 (b,c),
                    ' and the count ends at n+1.
                    If tmpUBL > 1 Then
                        gstrAtoB(gintAtoBMAX, 1) = L(0)
                        gstrAtoB(gintAtoBMAX + 1, 1) = L(1)
                        gstrAtoB(gintAtoBMAX, 2) = L(2)
                        gstrAtoB(gintAtoBMAX + 1, 2) = L(2)
                        gintAtoBMAX = gintAtoBMAX + 1
                        ' The count is rewound and rebuilt so that the three-key case "a=b=c=d"
                        ' gives rows n, n+1 and n+2, each with d as its value.
                        If tmpUBL > 2 Then
                            gintAtoBMAX = gintAtoBMAX - 1
                            gstrAtoB(gintAtoBMAX, 1) = L(0)
                            gstrAtoB(gintAtoBMAX + 1, 1) = L(1)
                            gstrAtoB(gintAtoBMAX + 2, 1) = L(2)
                            gstrAtoB(gintAtoBMAX, 2) = L(3)
                            gstrAtoB(gintAtoBMAX + 1, 2) = L(3)
                            gstrAtoB(gintAtoBMAX + 2, 2) = L(3)
                            gintAtoBMAX = gintAtoBMAX + 2
                            ' The four-key case "a=b=c=d=e" gives rows n to n+3, each with the
                            ' value e.
                            If tmpUBL > 3 Then
                                gintAtoBMAX = gintAtoBMAX - 2
                                gstrAtoB(gintAtoBMAX, 1) = L(0)
                                gstrAtoB(gintAtoBMAX + 1, 1) = L(1)
                                gstrAtoB(gintAtoBMAX + 2, 1) = L(2)
                                gstrAtoB(gintAtoBMAX + 3, 1) = L(3)
                                gstrAtoB(gintAtoBMAX, 2) = L(4)
                                gstrAtoB(gintAtoBMAX + 1, 2) = L(4)
                                gstrAtoB(gintAtoBMAX + 2, 2) = L(4)
                                gstrAtoB(gintAtoBMAX + 3, 2) = L(4)
                                gintAtoBMAX = gintAtoBMAX + 3
                            End If
                        End If
                    End If
                End If
            End If
        Loop
        'ファイルクローズ
        FileClose(iResult)
        '操作対象ディレクトリの移動
        ChDir(slstSelInit)
        Exit Sub
SUBERF: ' ##MAKEIDEA##
        MessageBox.Show(mdi2020.Instance, "データファイルが読み込めません。ファイルの内容が壊れています", "クラスデータファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Resume SUBEND
FILEOPENERR:
        MessageBox.Show(mdi2020.Instance, FN & "ファイルが開けません。", "クラスファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Resume SUBEND
SUBEND:
        'ファイルクローズ
        FileClose(iResult)
        '操作対象ディレクトリの移動
        ChDir(slstSelInit)
    End Sub

    Sub subJIDPut()
        Dim slstSelInit As String
        slstSelInit = CurDir()
        Dim stmpMname As String
        Dim sMfname As String
        Dim iResult As Integer
        sMfname = ""
        ' Code -8 supplies the target path, and Output mode replaces that file's contents.
        stmpMname = fstrGetPathName(-8, sMfname)
        If stmpMname = "" Then Exit Sub
        'ファイルオープン
        Dim FN As String
        Dim L() As Object
        Dim s As String
        On Error GoTo FILEOPENERR
        FN = stmpMname
        iResult = FreeFile()
        FileOpen(iResult, FN, OpenMode.Output)
        On Error GoTo SUBERF ' ##MAKEIDEA##

        ReDim L(1)
        Dim k As Integer
        ' Each row is written as "key=value", one line per row. Multi-key rows read in earlier
        ' were already split apart, so reading the file back gives the same rows.
        For k = 1 To gintAtoBMAX
            ' The two-slot buffer is cleared before each row is filled, so no value from the
            ' previous row is carried into Join.
            Array.Clear(L, 0, L.Length)
            L(0) = gstrAtoB(k, 1)
            L(1) = gstrAtoB(k, 2)
            s = Trim(Join(L, "="))


            '行出力
            PrintLine(iResult, s)
        Next
        'ファイルクローズ
        FileClose(iResult)
        '操作対象ディレクトリの移動
        ChDir(slstSelInit)
        Exit Sub
SUBERF: ' ##MAKEIDEA##
        MessageBox.Show(mdi2020.Instance, "データファイルが読み込めません。ファイルの内容が壊れています", "クラスデータファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Resume SUBEND
FILEOPENERR:
        MessageBox.Show(mdi2020.Instance, FN & "ファイルが開けません。", "クラスファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Resume SUBEND
SUBEND:
        'ファイルクローズ
        FileClose(iResult)
        '操作対象ディレクトリの移動
        ChDir(slstSelInit)

    End Sub
    ''' <summary>
    ''' Returns encoding WebNames, with eight fixed encodings first in a set order (Shift_JIS
    ''' first). When bolOnlyMainEncoding is False, every other installed encoding is appended.
    ''' Contains compares Encoding objects, so an encoding already in the fixed list is not added
    ''' twice.
    ''' </summary>
    Friend Function RetrieveAllEncodings(
        Optional bolOnlyMainEncoding As Boolean = True) As String()

        Dim tmpEncoding As New List(Of String)
        Dim tmpEncodingTY As New List(Of Text.Encoding)

        ' Add
        tmpEncoding.Add(Text.Encoding.GetEncoding("shift_jis").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("shift_jis"))

        ' Add
        tmpEncoding.Add(Text.Encoding.GetEncoding("utf-8").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("utf-8"))

        tmpEncoding.Add(Text.Encoding.GetEncoding("utf-16").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("utf-16"))

        tmpEncoding.Add(Text.Encoding.GetEncoding("utf-16BE").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("utf-16BE"))

        tmpEncoding.Add(Text.Encoding.GetEncoding("utf-7").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("utf-7"))

        tmpEncoding.Add(Text.Encoding.GetEncoding("us-ascii").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("us-ascii"))

        ' utf32
        tmpEncoding.Add(Text.Encoding.GetEncoding("utf-32").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("utf-32"))

        tmpEncoding.Add(Text.Encoding.GetEncoding("utf-32BE").WebName)
        tmpEncodingTY.Add(Text.Encoding.GetEncoding("utf-32BE"))

        If bolOnlyMainEncoding = False Then
            For Each TMPty In Text.Encoding.GetEncodings
                If tmpEncodingTY.Contains(TMPty.GetEncoding()) = False Then
                    tmpEncoding.Add(TMPty.GetEncoding().WebName)
                    tmpEncodingTY.Add(TMPty.GetEncoding())
                End If
            Next
        End If

        Return tmpEncoding.ToArray

    End Function
    ''' <summary>
    ''' Opens FileName for reading as Shift_JIS text. If the constructor throws, the exception is
    ''' swallowed and the function returns Nothing, so callers must test for Nothing and dispose the
    ''' reader they get.
    ''' </summary>
    Friend Function NEW_FILE_OPEN_READ(FileName As String) As StreamReader

        Dim bolUseEncoding As Boolean = False, bolAUTODetect As Boolean = False
        Dim tmpUseEncoding As Text.Encoding = Nothing, AryEncoding() As String = RetrieveAllEncodings()

        Try
            NEW_FILE_OPEN_READ = New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reads sFilename one line at a time into subClassGetPP, passing iR through. It then makes
    ''' sure the lesson, class and room tables have room up to their counts plus one.
    ''' </summary>
    Sub subClassGet(sFilename As String, iR As Integer)
        Dim iOldClass As Integer
        ' The class count is saved so that the content-error path can restore it.
        iOldClass = gintClass
        Dim slstSelInit As String
        slstSelInit = CurDir()
        Dim FN, rbuf As String
        Dim iResult As Integer
        On Error GoTo FILEOPENERR
        'ファイルオープン
        FN = sFilename
        iResult = FreeFile()
        FileOpen(iResult, FN, OpenMode.Input)
        On Error GoTo SUBERF ' ##MAKEIDEA##
        ' Class_Renamed is sized to the current gintClass before parsing, and its existing entries
        ' are kept.
        ReDim Preserve Class_Renamed(gintClass)
        Do Until EOF(iResult)
            rbuf = LineInput(iResult)
            subClassGetPP(rbuf, iR, Nothing)
        Loop

        ' The upper bound gintLesson+1 leaves one slot past the lesson count. Any slot whose DDHH
        ' is Nothing gets a fresh TblIN2020(True), so later code can use each entry's DDHH.
        ReDim Preserve InLesson2020(gintLesson + 1)
        For i As Integer = 0 To InLesson2020.Length - 1

            If InLesson2020(i).DDHH Is Nothing Then
                InLesson2020(i) = New TblIN2020(True)
            End If

        Next
        'ファイルクローズ
        FileClose(iResult)
        ChDir(slstSelInit)

        ' The class and room tables get the same growth and fill, using gintClass and gintRoom as
        ' they stand after parsing.
        ReDim Preserve InClass2020(gintClass + 1)
        For i As Integer = 0 To InClass2020.Length - 1
            If InClass2020(i).DDHH Is Nothing Then
                InClass2020(i) = New TblIN2020(True)
            End If
        Next

        ReDim Preserve InRoom2020(gintRoom + 1)
        For i As Integer = 0 To InRoom2020.Length - 1
            If InRoom2020(i).DDHH Is Nothing Then
                InRoom2020(i) = New TblIN2020(True)
            End If
        Next

        GC.Collect()

        ' Error handling is switched off before the normal exit so that the labels below run only
        ' after a jump.
        On Error GoTo 0
        Exit Sub
SUBERF: ' ##MAKEIDEA##
        MessageBox.Show(mdi2020.Instance, "クラスデータファイルが読み込めません。ファイルの内容が壊れています", "クラスデータファイル読み込みエラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        ' Only gintClass is restored here. The file is still closed and the directory restored at
        ' SUBEND.
        gintClass = iOldClass

        Resume SUBEND
FILEOPENERR:
        MessageBox.Show(mdi2020.Instance, FN & "ファイルが開けません。", "クラスファイルオープンエラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Resume SUBEND
SUBEND:
        'ファイルクローズ
        FileClose(iResult)
        '操作対象ディレクトリの移動
        ChDir(slstSelInit)

    End Sub
End Module
