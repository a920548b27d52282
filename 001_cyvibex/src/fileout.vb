' Loads timetable data into module-wide arrays and provides the file dialogs, registry settings,
' help launch and day/period labels around that load. fstrGetPathName sets up the shared open and
' save dialogs for one mode and returns the chosen path. subGetNewFile reads whatever path is in
' gstrDESTPATH. It passes .ide/.idex files to FunGetIdeFileJ, or reads a text file field by field
' into ClassCLTR, LessonCLTR, TeachCLTR, Sentakuidd and KOMA. Both routes end by rebuilding the
' free-slot tables from room 0's 96-character mask. fstrAstrMake, FunstrYobi and FunstrJigen share
' one layout: 12 blocks of 8 positions, so position p lies in block Int((p-1)/8)+1.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Module fileout

    Dim tempKOMA() As LessonSlot

    Public gstrUserSuu As String

    ''' <summary>
    ''' Mode codes matching fstrGetPathName's cases: 0, 1, 11 and 19 select its V3, open, save-as
    ''' and text-output dialog setups.
    ''' </summary>
    Public Const gconstFileoutTypeV3 As Short = 0
    Public Const gconstFileoutOpen As Short = 1
    Public Const gconstFileoutTypeNe As Short = 2
    Public Const gconstFileoutSaveAs As Short = 11
    Public Const gconstFilePrint As Short = 19
    Public Const gconstFileoutOk As Short = 101
    Public Const gconstFileoutCancel As Short = 102

    ''' <summary>
    ''' Filter strings use the "description|pattern" form the dialogs expect; fstrGetPathName uses
    ''' Filter0, Filter1 and Filter4.
    ''' </summary>
    Public Const gconstFileoutFilter0 As String = "すべてのファイル (*.*)|*.*"
    Public Const gconstFileoutFilter1 As String = "時間割データ (*.idd)|*.idd"
    Public Const gconstFileoutFilter2 As String = "時間割データ (*.ide)|*.ide"
    Public Const gconstFileoutFilter20 As String = "時間割データ (*.idex)|*.idex"
    Public Const gconstFileoutFilter200 As String = "時間割データ (*.idex;*.ide)|*.idex;*.ide"
    Public Const gconstFileoutFilter3 As String = "年間実績データ (*.idj)|*.idj"
    Public Const gconstFileoutFilter30 As String = "年間実績データ (*.idjx)|*.idjx"
    Public Const gconstFileoutFilter4 As String = "テキスト(CSV)形式データ (*.txt)|*.txt"
    Public Const gconstFileoutFilter5 As String = "年間計画データ (*.idn)|*.idn"

    ''' <summary>
    ''' Path that subGetNewFile reads from; that routine empties it when a text-format read fails.
    ''' </summary>
    Public gstrDESTPATH As String
    Public gstrDataFileName As String
    Public gstrTEMP As String

    '読み込み中の進行表示（アニメーション）を1コマ進める
    Public Sub subStarChg()
        ' The bitmap is created once, sized to the picture box client area, so later calls only
        ' draw onto it.
        If frmMsg.Pict1.Image Is Nothing Then
            frmMsg.Pict1.Image = New Bitmap(frmMsg.Pict1.ClientRectangle.Width, frmMsg.Pict1.ClientRectangle.Height)
        End If
        ' The static counter keeps its value between calls: from 0 it yields 1 to 8 and then wraps
        ' to 0, so each call draws the next of ImageList frames 0 to 8.
        Static intStarNo As Short = 0
        intStarNo = intStarNo + 1
        If intStarNo > 8 Then intStarNo = 0
        Using g As Graphics = Graphics.FromImage(frmMsg.Pict1.Image)
            frmMsg.ImageList1.Draw(g, 0, 0, intStarNo)
        End Using
        ' Refresh repaints at once so the frame shows between the synchronous reading steps of
        ' subGetNewFile.
        frmMsg.Refresh()
    End Sub

    '内部関数の定義
    '■関数定義
    '読み込む新しい時間割データ名を入力し，その文字列を返す
    Function fstrGetPathName(ByRef intSEL As Short) As String
        Dim strPath As String


        ' Open and save dialogs receive the same title, name, extension and filter in each case;
        ' an intSEL with no matching case returns strPath unassigned.
        Select Case intSEL
            Case 0
                fmdiSt.cdlgMdiOpen.Title = "Ｖ３形式ファイル(CLASS001)を指定"
                fmdiSt.cdlgMdiSave.Title = "Ｖ３形式ファイル(CLASS001)を指定"
                fmdiSt.cdlgMdiOpen.FileName = "CLASS001"
                fmdiSt.cdlgMdiSave.FileName = "CLASS001"
                fmdiSt.cdlgMdiOpen.DefaultExt = ""
                fmdiSt.cdlgMdiSave.DefaultExt = ""
                fmdiSt.cdlgMdiOpen.Filter = gconstFileoutFilter0
                fmdiSt.cdlgMdiSave.Filter = gconstFileoutFilter0
                fmdiSt.cdlgMdiOpen.CheckFileExists = True
                fmdiSt.cdlgMdiOpen.CheckPathExists = True
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                ' An exception from the dialog, or a Cancel in this case, jumps to PathERR, which
                ' returns an empty string.
                On Error GoTo PathERR

                If fmdiSt.cdlgMdiOpen.ShowDialog() = DialogResult.Cancel Then
                    GoTo PathERR
                End If
                fmdiSt.cdlgMdiSave.FileName = fmdiSt.cdlgMdiOpen.FileName
                strPath = fmdiSt.cdlgMdiOpen.FileName
                ' Trims the chosen file name back to its folder by dropping characters until a
                ' backslash is last: C:\data\CLASS001 becomes C:\data\. A name without a backslash
                ' stops shrinking at two characters.
                Do While Len(strPath) > 2 And Right(strPath, 1) <> "\"
                    strPath = Left(strPath, Len(strPath) - 1)
                Loop

            Case 1
                fmdiSt.cdlgMdiOpen.Title = "時間割データファイルを指定してください"
                fmdiSt.cdlgMdiSave.Title = "時間割データファイルを指定してください"
                fmdiSt.cdlgMdiOpen.FileName = ""
                fmdiSt.cdlgMdiSave.FileName = ""
                fmdiSt.cdlgMdiOpen.DefaultExt = ".ide"
                fmdiSt.cdlgMdiSave.DefaultExt = ".ide"
                fmdiSt.cdlgMdiOpen.Filter = "時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
                fmdiSt.cdlgMdiSave.Filter = "時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
                fmdiSt.cdlgMdiOpen.CheckFileExists = True
                fmdiSt.cdlgMdiOpen.CheckPathExists = True
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                On Error GoTo PathERR
                fmdiSt.cdlgMdiOpen.ShowDialog()
                fmdiSt.cdlgMdiSave.FileName = fmdiSt.cdlgMdiOpen.FileName
                strPath = fmdiSt.cdlgMdiOpen.FileName

            Case 11
                fmdiSt.cdlgMdiOpen.Title = "保存先の時間割データファイル名を指定（入力）"
                fmdiSt.cdlgMdiSave.Title = "保存先の時間割データファイル名を指定（入力）"
                fmdiSt.cdlgMdiOpen.FileName = ""
                fmdiSt.cdlgMdiSave.FileName = ""
                fmdiSt.cdlgMdiOpen.DefaultExt = ".idd"
                fmdiSt.cdlgMdiSave.DefaultExt = ".idd"
                fmdiSt.cdlgMdiOpen.Filter = gconstFileoutFilter1
                fmdiSt.cdlgMdiSave.Filter = gconstFileoutFilter1
                ' Save mode may name a file that does not exist yet; OverwritePrompt makes the
                ' save dialog confirm before replacing one that does.
                fmdiSt.cdlgMdiOpen.CheckFileExists = False
                fmdiSt.cdlgMdiOpen.CheckPathExists = False
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                fmdiSt.cdlgMdiSave.OverwritePrompt = True
                On Error GoTo PathERR
                fmdiSt.cdlgMdiSave.ShowDialog()
                ' The save dialog's choice is copied back into the open dialog so both hold the
                ' same name afterwards.
                fmdiSt.cdlgMdiOpen.FileName = fmdiSt.cdlgMdiSave.FileName
                strPath = fmdiSt.cdlgMdiOpen.FileName
            Case 19
                fmdiSt.cdlgMdiOpen.Title = "出力先のファイル名を指定（入力）"
                fmdiSt.cdlgMdiSave.Title = "出力先のファイル名を指定（入力）"
                fmdiSt.cdlgMdiOpen.DefaultExt = ".txt"
                fmdiSt.cdlgMdiSave.DefaultExt = ".txt"
                fmdiSt.cdlgMdiOpen.Filter = gconstFileoutFilter4
                fmdiSt.cdlgMdiSave.Filter = gconstFileoutFilter4
                fmdiSt.cdlgMdiOpen.CheckFileExists = False
                fmdiSt.cdlgMdiOpen.CheckPathExists = False
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                fmdiSt.cdlgMdiSave.OverwritePrompt = True
                On Error GoTo PathERR

                ' Cases 0 and 19 treat Cancel as failure. Cases 1 and 11 rely on the FileName
                ' cleared above staying empty.
                If fmdiSt.cdlgMdiSave.ShowDialog() = DialogResult.Cancel Then
                    GoTo PathERR
                End If
                fmdiSt.cdlgMdiOpen.FileName = fmdiSt.cdlgMdiSave.FileName
                strPath = fmdiSt.cdlgMdiOpen.FileName
        End Select
        On Error GoTo 0
        fstrGetPathName = strPath
        Exit Function
PathERR:
        On Error GoTo 0
        fstrGetPathName = ""

    End Function


    ''' <summary>
    ''' Loads the file named by gstrDESTPATH into the module-wide tables, showing progress through
    ''' subStarChg between sections.
    ''' </summary>
    Public Sub subGetNewFile()

        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim ip As Short
        Dim ipp As Short
        Dim dp As Short
        Dim intWk As Short
        Dim intWk2 As Short
        Dim intWk3 As Short
        Dim intNumFreeObi As Short

        Dim strWk As String
        Dim strClsName As String = ""
        Dim strWk0 As String = ""

        initWrk()
        ' The extension test ignores case. .ide and .idex files are parsed by FunGetIdeFileJ with
        ' IDEFLG set to 1; any other file is read below as the text format with IDEFLG set to 0.
        If StrComp(Right("    " & gstrDESTPATH, 4), ".ide", CompareMethod.Text) = 0 OrElse StrComp(Right("    " & gstrDESTPATH, 5), ".idex", CompareMethod.Text) = 0 Then    '単体データ

            IDEFLG = 1
            k = FunGetIdeFileJ(gstrDESTPATH)

            ' Same free-slot table build as subObiSET, done inline before the early exit.
            intNumFreeObi = 0
            For i = 1 To 96
                gintNumobi(i) = 0
                If Mid(ClassCLTR(0).strOPT, i, 1) = "1" Then
                    intNumFreeObi = intNumFreeObi + 1       '空いている 帯の数
                    gintobiNum(i) = intNumFreeObi
                    gintNumobi(intNumFreeObi) = i
                Else
                    gintobiNum(i) = 0
                End If
            Next i
            obiMAX = intNumFreeObi

            Exit Sub
        End If

        IDEFLG = 0
        strWk = gstrDESTPATH

        ' The text format is a sequence of Input fields: a 14-value header, 40 option values, 12
        ' weekday codes, room records, then sections introduced by the markers LDATA:, TDATA:,
        ' SDATA: and KDATA:.
        intWk = FreeFile()
        FileOpen(intWk, strWk, OpenMode.Input)


        'ファイルのオープン(Load)に失敗した時の処理
        On Error GoTo ReadERR

        ' The handler is set after FileOpen, so from here on a read error, reading past end of
        ' file or the raised format error all land in ReadERR.
        Input(intWk, gintJIKAN)
        Input(intWk, gintKEKKA) '日本のは存在しないので0
        Input(intWk, intWk2)
        Input(intWk, intWk3)
        Input(intWk, gintKMAX)
        Input(intWk, gintNOKORI)
        Input(intWk, strWk0)
        Input(intWk, gintCMAX)
        Input(intWk, gintLMAX)
        Input(intWk, gintTMAX)
        Input(intWk, gintJMAX)
        Input(intWk, gintSMAX)
        Input(intWk, gintShiko)
        Input(intWk, gintOption1)
        '逆に保存時の時限問題、日数問題、教室数問題、授業数問題を解決する処置
        If intWk2 > gintHMAX Then gintHMAX = intWk2
        ' The stored counts intWk2 and intWk3 can only raise gintHMAX and gintDMAX, never lower
        ' them: a file value of 6 against a current 8 leaves 8.
        If intWk3 > gintDMAX Then gintDMAX = intWk3
        ReDim KOMA(gintKMAX)

        ' Header check: a nonzero gintJIKAN, or a day or period count of zero, rejects the file;
        ' the raised error goes to ReadERR.
        If (gintJIKAN <> 0) Or (gintDMAX = 0) Or (gintHMAX = 0) Then
            'データ上１つでもエラーであればエラーとする
            VB.Err.Raise(-2147220454, "時間割データの読み込み", "ファイルの形式が異なります", "help.Hlp")          'カスタムエラー
        End If

        For i = 1 To 20 'フォルダ形式・特徴的ななにか・標準 の先頭
            Input(intWk, gintOptSetKamoku(1, i)) '-１のルール:コンボ先頭がからのとき　・　よく使う科目のとき
            Input(intWk, gintOptSetKamoku(2, i))
        Next i

        'ついかしょり20101126
        For i = 1 To 6
            ' Weekday codes are stored in pairs (i, i+6), so the file order is 1,7,2,8,…,6,12,
            ' filling the 12 block codes that FunstrYobi reads.
            Input(intWk, gintYOBI(i))
            Input(intWk, gintYOBI(i + 6))
        Next i

        'ついかしょり 200905
        ReDim KOMA(Math.Max(gintKMAX, 16000))
        Input(intWk, strWk0)

        '教室データの読み込み
        gintCNumMAX = 0 '2005/12/10
        If (gintCMAX > 0) Then

            ' The array is reallocated only for more than 600 entries; otherwise the existing
            ' array is filled in place. Indices run from 0 to gintCMAX, so gintCMAX+1 records are
            ' read.
            If (gintCMAX > 600) Then
                ReDim ClassCLTR(gintCMAX + 1)
            End If

            For ip = 0 To gintCMAX

                Input(intWk, ClassCLTR(ip).strName)
                Input(intWk, strClsName)
                Input(intWk, ClassCLTR(ip).intNum)
                Input(intWk, ClassCLTR(ip).intEXR)
                Input(intWk, ClassCLTR(ip).intCount)

                ' An empty or all-space mask is replaced by fstrAstrMake's default. That default
                ' depends on gintDMAX and gintHMAX, which the header has already set at this
                ' point.
                If (strClsName = "") Or (strClsName = "                                                                                                 ") Then
                    ClassCLTR(ip).strOPT = fstrAstrMake("")
                Else
                    ClassCLTR(ip).strOPT = strClsName
                End If

                ' gintCNumMAX ends as the highest ClassCLTR number read; the later sections reset
                ' any reference above it to 0.
                If (gintCNumMAX < ClassCLTR(ip).intNum) Then
                    gintCNumMAX = ClassCLTR(ip).intNum
                End If
            Next ip

        Else
            ' With no room records, room 0 still gets a default mask, because subObiSET builds its
            ' tables from ClassCLTR(0).strOPT.
            ClassCLTR(0).strOPT = fstrAstrMake("")
        End If

        subStarChg()

        '教員データの読み込み

        Input(intWk, strWk0)
        ' Skips tokens up to the section marker. If the marker is missing, the loop stops at end
        ' of file, and a later Input raises an error handled at ReadERR.
        While (strWk0 <> "LDATA:") And (EOF(intWk) = False)
            Input(intWk, strWk0)
        End While
        '教員データの読み込み
        gintLNumMAX = 0 '2005/12/10
        If (gintLMAX > 0) Then

            If (gintLMAX > 600) Then
                ReDim LessonCLTR(gintLMAX + 1)
            End If

            For ip = 0 To gintLMAX
                Input(intWk, LessonCLTR(ip).strName)
                Input(intWk, strClsName)
                Input(intWk, LessonCLTR(ip).intNum)
                Input(intWk, LessonCLTR(ip).intEXR)
                Input(intWk, LessonCLTR(ip).intCount)

                If (strClsName = "") Or (strClsName = "                                                                                                 ") Then
                    LessonCLTR(ip).strOPT = fstrAstrMake("")
                Else
                    LessonCLTR(ip).strOPT = strClsName
                End If

                ' intEXR values above gintCNumMAX are reset to 0, so only numbers up to the
                ' highest ClassCLTR number are kept.
                If (LessonCLTR(ip).intEXR > gintCNumMAX) Then
                    LessonCLTR(ip).intEXR = 0
                End If

                If (gintLNumMAX < LessonCLTR(ip).intNum) Then
                    gintLNumMAX = LessonCLTR(ip).intNum
                End If
            Next ip
        Else
            LessonCLTR(0).strOPT = fstrAstrMake("")
        End If

        subStarChg()

        '授業分類データの読み込み
        Input(intWk, strWk0)
        While (strWk0 <> "TDATA:") And (EOF(intWk) = False)
            Input(intWk, strWk0)
        End While

        gintTNumMAX = 0 '2005/12/10
        If (gintTMAX > 0) Then

            If (gintTMAX > 600) Then
                ReDim TeachCLTR(gintTMAX + 1)
            End If

            For ip = 0 To gintTMAX
                Input(intWk, TeachCLTR(ip).strName)
                Input(intWk, strClsName)
                Input(intWk, TeachCLTR(ip).intNum)
                Input(intWk, TeachCLTR(ip).intEXR)
                Input(intWk, TeachCLTR(ip).intCount)

                If (strClsName = "") Or (strClsName = "                                                                                                 ") Then
                    TeachCLTR(ip).strOPT = fstrAstrMake("")
                Else
                    TeachCLTR(ip).strOPT = strClsName
                End If

                If (gintTNumMAX < TeachCLTR(ip).intNum) Then
                    gintTNumMAX = TeachCLTR(ip).intNum
                End If
            Next ip
        Else
            TeachCLTR(0).strOPT = fstrAstrMake("")
        End If

        subStarChg()

        '選択授業データの読み込み
        Input(intWk, strWk0)
        While (strWk0 <> "SDATA:") And (EOF(intWk) = False)
            Input(intWk, strWk0)
        End While

        gintSNumMAX = 0 '2005/12/10
        If (gintSMAX > 0) Then
            For ip = 0 To gintSMAX
                Input(intWk, Sentakuidd(ip).strName)
                Input(intWk, Sentakuidd(ip).strOPT)
                Input(intWk, Sentakuidd(ip).intNum)
                Input(intWk, Sentakuidd(ip).intCount)
                Input(intWk, Sentakuidd(ip).intTimes)
                Input(intWk, Sentakuidd(ip).intCLTMAX)
                If (gintSNumMAX < Sentakuidd(ip).intNum) Then
                    gintSNumMAX = Sentakuidd(ip).intNum     '2005/12/10
                End If

                ' Records the position of each "S" that starts a block in intHnum, then jumps past
                ' the block's remaining intCount-1 positions. With intCount 2 and "S" at 5 and 6,
                ' only 5 is recorded and scanning resumes at 7.
                If Sentakuidd(ip).strOPT <> "" Then
                    j = 0
                    For ipp = 1 To 96
                        If Mid$(Sentakuidd(ip).strOPT, ipp, 1) = "S" Then
                            j = j + 1
                            Sentakuidd(ip).intHnum(j) = ipp
                            ipp = ipp + Sentakuidd(ip).intCount - 1
                        End If
                    Next ipp
                End If
                ' intCLTMAX number triples follow each group; each number above the maximum found
                ' in its earlier section becomes 0.
                If (Sentakuidd(ip).intCLTMAX > 0) Then
                    For dp = 1 To Sentakuidd(ip).intCLTMAX
                        Input(intWk, Sentakuidd(ip).intCnum(dp))
                        Input(intWk, Sentakuidd(ip).intLnum(dp))
                        Input(intWk, Sentakuidd(ip).intTnum(dp))
                        If (Sentakuidd(ip).intCnum(dp) > gintCNumMAX) Then
                            Sentakuidd(ip).intCnum(dp) = 0
                        End If
                        If (Sentakuidd(ip).intLnum(dp) > gintLNumMAX) Then
                            Sentakuidd(ip).intLnum(dp) = 0
                        End If
                        If (Sentakuidd(ip).intTnum(dp) > gintTNumMAX) Then
                            Sentakuidd(ip).intTnum(dp) = 0
                        End If
                    Next dp
                End If
            Next ip
        End If

        subStarChg()

        '時間割データの読み込み
        Input(intWk, strWk0)
        While (strWk0 <> "KDATA:") And (EOF(intWk) = False)
            Input(intWk, strWk0)
        End While

        ' KOMA was sized to at least 16001 elements before the room section. Records of 8 fields
        ' are read until end of file. j advances only when intTnum, intCnum and intLnum are all
        ' nonzero, so a record with any zero among them is overwritten by the next one.
        If (gintKMAX > 0) Then
            j = 1
            While Not EOF(intWk)
                Input(intWk, KOMA(j).intType)
                Input(intWk, KOMA(j).intNum)
                Input(intWk, KOMA(j).intCount)
                Input(intWk, KOMA(j).intErrCNT)
                Input(intWk, KOMA(j).intCnum)
                Input(intWk, KOMA(j).intLnum)
                Input(intWk, KOMA(j).intTnum)
                Input(intWk, KOMA(j).intHnum)

                '20070412ついかしょり  2005年版時間割が読み込めなかった対策
                If ((KOMA(j).intTnum <> 0) And (KOMA(j).intCnum <> 0) And (KOMA(j).intLnum <> 0)) Then
                    j = j + 1
                    ' Grows by 100 with Preserve once j passes gintKMAX, so a file holding more
                    ' records than its header count still loads.
                    If j > gintKMAX Then
                        gintKMAX = gintKMAX + 100
                        ReDim Preserve KOMA(gintKMAX)
                    End If
                End If
            End While
            ' gintKMAX becomes the number of records kept: three records, the second with intLnum
            ' 0, end with j=3 and gintKMAX=2.
            gintKMAX = j - 1
        End If
        subStarChg()
        FileClose(intWk)

        ' The free-slot tables are rebuilt from the room 0 mask just read.
        subObiSET()
        GC.Collect()
        Exit Sub
ReadERR:
        Err.Clear()    ' エラー情報をクリア
        frmMsg.Hide()
        MsgBox("データファイルが読み込めません．時間割データ以外のファイルを指定したか、ファイルの内容が壊れています", MsgBoxStyle.Critical, "時間割ファイル読み込みエラー")
        ' Resume L1 leaves the error-handling state before cleanup; gstrDESTPATH is then emptied
        ' and the file closed.
        Resume L1
L1:
        gstrDESTPATH = ""
        FileClose(intWk)
    End Sub

    ''' <summary>
    ''' Builds the free-slot (帯) tables gintobiNum, gintNumobi and obiMAX from room 0's strOPT.
    ''' </summary>
    Public Sub subObiSET()
        Dim i As Short
        Dim intNumFreeObi As Short

        intNumFreeObi = 0

        ' Numbers the "1" positions of room 0's mask in order. gintobiNum maps a position to its
        ' free index (0 if not free), and gintNumobi maps the index back. A mask starting 1101
        ' gives gintobiNum 1,2,0,3 and gintNumobi 1,2,4. Each pass clears gintNumobi(i) before any
        ' write at index i, and later passes clear only higher indices, so assigned entries
        ' survive.
        For i = 1 To 96
            '空教室を自動的にするために、加工している。
            gintNumobi(i) = 0
            If Mid(ClassCLTR(0).strOPT, i, 1) = "1" Then
                intNumFreeObi = intNumFreeObi + 1       '空いている 帯の数
                gintobiNum(i) = intNumFreeObi
                gintNumobi(intNumFreeObi) = i
            Else
                gintobiNum(i) = 0
            End If
        Next i

        obiMAX = intNumFreeObi
    End Sub

    ''' <summary>
    ''' Replaces each non-overlapping occurrence of strSrc with strDest, scanning left to right:
    ''' ("a--b", "--", "-") gives "a-b". An empty strSrc, or one longer than the input, returns the
    ''' input unchanged.
    ''' </summary>
    Function gfstrChangeChr(ByRef strINString As String, ByRef strSrc As String, ByRef strDest As String) As String

        Dim ip As Short
        Dim i As Short
        Dim strOutSTring As String
        strOutSTring = ""

        i = Len(strSrc)

        If (Len(strINString) < Len(strSrc)) Or (i = 0) Then
            gfstrChangeChr = strINString
        Else
            Dim nVal As Short = Len(strINString)
            For ip = 1 To nVal
                ' Near the end Mid returns fewer than i characters, so no partial match is taken;
                ' after a match the loop skips the rest of the matched text.
                If (Mid(strINString, ip, i) = strSrc) Then
                    strOutSTring = strOutSTring & strDest
                    ip = ip + i - 1
                Else
                    strOutSTring = strOutSTring & Mid(strINString, ip, 1)
                End If
            Next ip
            gfstrChangeChr = strOutSTring
        End If
    End Function
    ''' <summary>
    ''' Loads print and user settings with GetSetting, taking each default when a key is missing.
    ''' Values stored as text are converted back with CShort and CBool. GetRegDivideBy runs last to
    ''' set the print divisor.
    ''' </summary>
    Public Sub subGetReg()

        gstrRFontName = GetSetting(gconstCyviBexRegName, "print", "FontName", "ＭＳ Ｐゴシック")
        gintRFontSize = CShort(GetSetting(gconstCyviBexRegName, "Print", "FontSize", CStr(10)))
        gstrRFontBold = CBool(GetSetting(gconstCyviBexRegName, "Print", "FontBold", CStr(False)))
        gstrRFontItalic = CBool(GetSetting(gconstCyviBexRegName, "Print", "FontItalic", CStr(False)))
        gstrRFontStrike = CBool(GetSetting(gconstCyviBexRegName, "Print", "FontStrike", CStr(False)))
        gstrRFontLine = CBool(GetSetting(gconstCyviBexRegName, "Print", "FontLine", CStr(False)))
        gintRPriterTateyo = CShort(GetSetting(gconstCyviBexRegName, "Print", "YOffset", CStr(10)))
        gintRPriterYokoyo = CShort(GetSetting(gconstCyviBexRegName, "Print", "XOffset", CStr(15)))

        ' The user ID is read under a different application name from the other settings.
        gstrUserID = GetSetting("ideaai2020", "User", "ID", "")

        gflgHyoji = CShort(GetSetting(gconstCyviBexRegName, "User", "Hyoji", CStr(0)))
        gflgKyositu = CShort(GetSetting(gconstCyviBexRegName, "User", "Kyositu", CStr(0)))
        gflgSentaku = CShort(GetSetting(gconstCyviBexRegName, "User", "Sentaku", CStr(0)))

        gintOption2 = CShort(GetSetting(gconstCyviBexRegName, "User", "onajiHi", CStr(0)))
        gintOption3 = CShort(GetSetting(gconstCyviBexRegName, "User", "itiniti", CStr(0)))
        gintOption4 = CShort(GetSetting(gconstCyviBexRegName, "User", "kankaku", CStr(0)))

        gintTENA = CShort(GetSetting(gconstCyviBexRegName, "User", "Tena", CStr(2)))

        gintObiflg = CShort(GetSetting(gconstCyviBexRegName, "Print", "Obiflg", CStr(0)))
        gintSenflg = CShort(GetSetting(gconstCyviBexRegName, "Print", "Senflg", CStr(0)))
        gintTateFlg = CShort(GetSetting(gconstCyviBexRegName, "Print", "Tateflg", CStr(0)))    '2009/04/16
        gintLetters = CShort(GetSetting(gconstCyviBexRegName, "Print", "Letters", CStr(3)))    '20080619

        GetRegDivideBy()
    End Sub

    ''' <summary>
    ''' The key name carries the unit mode, as in DivideBy0, so each mode keeps its own divisor.
    ''' </summary>
    Public Sub GetRegDivideBy()

        'レジストリ読み込み！
        Dim myint As Integer
        ' In mode 0 a missing key yields "35", and unparsable text also falls back to 35.
        If (GIntPrint_Hun_or_Jisuu = 0) Then
            ' [ 0 = 分単位での計算の場合：  既定値は 35  ]
            If Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "DivideBy" & GIntPrint_Hun_or_Jisuu.ToString, "35"), myint) = False Then
                'set default value
                myint = 35
            End If
        Else
            ' [ その他の時間単位の設定の場合は、　1750  ]
            If Integer.TryParse(GetSetting(gconstCyviBexRegName, "Print", "DivideBy" & GIntPrint_Hun_or_Jisuu.ToString, "1750"), myint) = False Then
                'set default value
                Try
                    ' An unparsable stored value is replaced by 35 times the basic lesson length
                    ' in minutes, so 50 minutes gives 1750. A zero or negative length, or any
                    ' exception, gives 1750.
                    If GTimeSpanKihonJugyoTime.TotalMinutes > 0 Then
                        myint = CInt(35.0R * GTimeSpanKihonJugyoTime.TotalMinutes)
                    Else
                        myint = 1750
                    End If
                Catch ex As Exception
                    'set default value
                    myint = 1750
                End Try
            End If
        End If
        GIntPrint_DivideBy = myint

    End Sub

    Public Sub subSetPrinterReg()

        ' Resume Next lets each SaveSetting fail on its own without stopping the rest. Only the
        ' font, offset, display and option keys are written; the user ID, Tena, print flags,
        ' Letters and DivideBy values read by subGetReg are not.
        On Error Resume Next

        SaveSetting(gconstCyviBexRegName, "print", "FontName", gstrRFontName)
        SaveSetting(gconstCyviBexRegName, "Print", "FontSize", CStr(CInt(gintRFontSize)))
        SaveSetting(gconstCyviBexRegName, "Print", "FontBold", CStr(gstrRFontBold))
        SaveSetting(gconstCyviBexRegName, "Print", "FontItalic", CStr(gstrRFontItalic))
        SaveSetting(gconstCyviBexRegName, "Print", "FontStrike", CStr(gstrRFontStrike))
        SaveSetting(gconstCyviBexRegName, "Print", "FontLine", CStr(gstrRFontLine))
        SaveSetting(gconstCyviBexRegName, "Print", "YOffset", CStr(CInt(gintRPriterTateyo)))
        SaveSetting(gconstCyviBexRegName, "Print", "XOffset", CStr(CInt(gintRPriterYokoyo)))

        SaveSetting(gconstCyviBexRegName, "User", "Hyoji", CStr(CInt(gflgHyoji)))
        SaveSetting(gconstCyviBexRegName, "User", "Kyositu", CStr(CInt(gflgKyositu)))
        SaveSetting(gconstCyviBexRegName, "User", "Sentaku", CStr(CInt(gflgSentaku)))

        SaveSetting(gconstCyviBexRegName, "User", "onajiHi", CStr(CInt(gintOption2)))
        SaveSetting(gconstCyviBexRegName, "User", "itiniti", CStr(CInt(gintOption3)))
        SaveSetting(gconstCyviBexRegName, "User", "kankaku", CStr(CInt(gintOption4)))


        On Error GoTo 0

    End Sub

    Public Sub subHELPOpen(ByRef Cnt As Control, ByVal iD As Object)

        ' The guide PDF is looked for next to the executable.
        Try
            ' 詳細ガイド.pdf はプログラムのフォルダに置かれる。
            Dim strHelpPDF As String = System.IO.Path.Combine(Application.StartupPath, "詳細ガイド.pdf")

            ' A missing file ends with a message box rather than an exception.
            If System.IO.File.Exists(strHelpPDF) = False Then
                MsgBox("ヘルプ用のファイルが見つかりません。再インストールにより復旧してください。")
                Exit Sub
            End If


            ' If a viewer process name was remembered, a running window whose title contains the
            ' PDF name is brought forward instead of opening another.
            If GstrNameOfHelpP <> "" Then
                Dim allprcs() As Process = System.Diagnostics.Process.GetProcessesByName(GstrNameOfHelpP)

                For Inx As Integer = 0 To allprcs.Length - 1
                    If allprcs(Inx).MainWindowTitle.Contains("詳細ガイド.pdf") = True Then
                        AppActivate(allprcs(Inx).Id)
                        Exit Sub
                    End If
                Next

            End If


            ' Starts the PDF path. On success the started process's name is kept in
            ' GstrNameOfHelpP and saved under NameOfHelp for the check above.
            PRCHelp = New System.Diagnostics.Process
            PINFHelp = New System.Diagnostics.ProcessStartInfo(strHelpPDF)
            PINFHelp.WindowStyle = ProcessWindowStyle.Normal

            PRCHelp.StartInfo = PINFHelp

            If PRCHelp.Start() Then
                GstrNameOfHelpP = PRCHelp.ProcessName
                SaveSetting(gconstCyviBexRegName, "USER", "NameOfHelp", GstrNameOfHelpP)
            End If

        Catch ex As Exception
            ' Any failure in the lookup or the start clears PRCHelp and is reported with a message
            ' box.
            PRCHelp = Nothing
            MsgBox("ヘルプを開けませんでした。実行中にエラーが発生しました。")
            Exit Sub
        End Try

    End Sub

    '授業数データの「教科」フラグ（y軸）と　「ＸｘｙｙＺｚ」変数（ｘ軸）を利用して、ゼロの所は自動的に何かのフラグが立つ。２００２／１１／１６
    Function fstrAstrMake(ByRef INpstr As String) As String

        Dim KOMAcnt As Short
        Dim ij As Short
        Dim kamokuKeta As Short
        Dim strAZ As String = ""
        Dim strWK As String

        kamokuKeta = 0


        ' Input is padded with spaces and cut to 96 characters, so a short or empty string still
        ' yields a full mask.
        strWK = Left("" & INpstr & "                                                                                                ", 96)

        ' Walks 12 blocks of 8 positions. An existing "1" or "0" is kept. Any other character
        ' becomes "1" within the first gintDMAX blocks and the first gintHMAX positions of a
        ' block, and "0" elsewhere. With gintDMAX 5, gintHMAX 6 and empty input, blocks 1–5 become
        ' 11111100 and blocks 6–12 become 00000000.
        For ij = 1 To 12
            For KOMAcnt = 1 To 8
                kamokuKeta = kamokuKeta + 1
                If (Mid(strWK, kamokuKeta, 1) = "1") Or (Mid(strWK, kamokuKeta, 1) = "0") Then
                    strAZ = strAZ + Mid(strWK, kamokuKeta, 1)
                Else
                    If (ij <= gintDMAX) And (KOMAcnt <= gintHMAX) Then
                        strAZ = strAZ + "1"
                    Else
                        strAZ = strAZ + "0"
                    End If
                End If
            Next KOMAcnt
        Next ij
        fstrAstrMake = strAZ
    End Function

    Public Function FunstrYobi(ByVal hh As Short) As String        '表記用

        Dim YOBIcnt As Short
        Dim ip As Short
        Dim ix As Short
        Dim strInput As String

        YOBIcnt = 0
        ' ix is the 8-position block holding hh: hh 17 gives Int(16/8)+1 = 3.
        ix = Int((hh - 1) / 8) + 1

        ' Counts the blocks 1 to ix whose weekday code equals block ix's, so repeated weekdays can
        ' be numbered.
        For ip = 1 To ix
            If gintYOBI(ix) = gintYOBI(ip) Then
                YOBIcnt = YOBIcnt + 1
            End If
        Next ip

        strInput = ""
        ' Codes 0 to 6 map to Monday through Sunday; any other code gives three spaces.
        Select Case gintYOBI(ix)
            Case 0
                strInput = "月曜日"
            Case 1
                strInput = "火曜日"
            Case 2
                strInput = "水曜日"
            Case 3
                strInput = "木曜日"
            Case 4
                strInput = "金曜日"
            Case 5
                strInput = "土曜日"
            Case 6
                strInput = "日曜日"

            Case Else
                strInput = "   "
        End Select

        ' For a repeated weekday the name is cut to two characters and numbered, so the second
        ' Monday block shows 月曜(2).
        If YOBIcnt > 1 Then
            strInput = Left(strInput, 2) & "(" & Trim(Str(YOBIcnt)) & ")"
        End If

        FunstrYobi = strInput

    End Function
    Public Function FunstrJigen(ByVal hh As Short) As String



        Dim strInput As String

        strInput = ""

        ' hh Mod 8 gives the slot within its block, and a remainder of 0 means the 8th slot, so hh
        ' 16 shows ８時限. Case Else is reached only for negative hh, whose remainder is negative.
        Select Case hh Mod 8
            Case 0
                strInput = "８時限"
            Case 1
                strInput = "１時限"
            Case 2
                strInput = "２時限"
            Case 3
                strInput = "３時限"
            Case 4
                strInput = "４時限"
            Case 5
                strInput = "５時限"
            Case 6
                strInput = "６時限"
            Case 7
                strInput = "７時限"
            Case Else
                strInput = "－時限"
        End Select

        FunstrJigen = strInput

    End Function

End Module
