' Writes three text reports of lesson-hour totals to a file the user chooses, as comma-separated
' lines built with Write and WriteLine: per-class deviations from the subject averages, a lesson
' list per class, and a lesson list per teacher. Each routine follows the same order. It asks for
' a path through fstrGetPathName, calls subJikanSu, and opens the file. It then fills module-level
' arrays through a per-class or per-teacher routine and writes the rows. Finally it stops and
' closes the frmMsg progress form and restores the mouse pointer. Counts taken from the arrays are
' divided by 10 before printing and shown with one decimal place.
Option Strict Off
Option Explicit On

Partial Module basFileN

    ''' <summary>
    ''' Builds a table with one row per selected class and one column per subject, where column 0 is
    ''' the total. Each cell is that class's count minus the average over classes for that column.
    ''' Row 0 of CalALL holds the column titles and column 0 holds the row names; any row or column
    ''' whose name is empty is left out of the output.
    ''' </summary>
    Sub prnCALALLCLSFDF()
        'クラス・教科別の集計　偏差
        Dim strKEINEN As String
        Dim strM As String
        Dim strSSNFname As String
        Dim i As Object '教科
        Dim m As Object
        Dim o As Object 'クラス
        Dim s As Object

        Dim strFNAME As String
        Dim WX As Short
        Dim WY As Short
        Dim W1 As Short
        Dim Maxkyoka As Short
        Dim Maxclass As Short

        ' Both common dialogs get the same default name. An empty path from fstrGetPathName ends
        ' the routine before any file is opened.
        fmdiSt.cdlgMdiOpen.FileName = "時数集計一覧表(偏差).txt"
        fmdiSt.cdlgMdiSave.FileName = "時数集計一覧表(偏差).txt"

        strFNAME = fstrGetPathName(gconstFilePrint)
        If strFNAME = "" Then Exit Sub
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call subJikanSu()
        '出力されるファイルが指定された場合
        strSSNFname = strFNAME
        '#########################################
        s = FreeFile()
        ' The handler covers only FileOpen. On Error GoTo 0 right after it means later errors are
        ' not caught here.
        On Error GoTo PrnCALALLCLSHD
        FileOpen(s, strSSNFname, OpenMode.Output)
        On Error GoTo 0
        ' ReDim replaces any earlier contents, so each run starts from fresh elements; the +1 on
        ' both bounds leaves room past ClassCount and LessonColumnMax.
        ReDim CalALL(ClassCount + 1, LessonColumnMax + 1)
        CalALL(0, 0).iNUM = 0 'カウントは0で初期化
        CalALL(0, 0).sNAME = "." 'クラス・教科名設定
        'クラス配列のデータ生成
        Maxclass = 0
        W1 = 0
        For WX = 1 To ClassCount
            If gintPrnOptClass(WX) = 1 Then
                'データを求める
                Call subClsNenRan(WX) 'データ生成ｻﾌﾞﾙｰﾁﾝ
                '見出し出力用にカウント（クラスパラメーター内に何クラスあるか？）
                Maxclass = Maxclass + 1
                'プログレスバーの数字用にカウント
                gintDONE = gintDONE + 1
            End If
        Next
        '平均値を計算
        ReDim LessonAverages(LessonColumnMax + 1)
        ' For each column the average uses only classes whose count is above zero, so a class with
        ' no lessons in a subject does not pull the average down. Example: counts 125, 75 and 0
        ' give (12.5 + 7.5) / 2 = 10.0. If no class has a positive count, LessonAverages keeps its
        ' ReDim value of 0.
        For WY = 0 To LessonColumnMax
            '初期化
            ClassLessonSum = 0
            ClassLessonCount = 0
            ClassLessonPer = 0
            For o = 1 To ClassCount
                'クラスコードがブランクでない場合（ブランクは存在しないクラスコード）
                If CalALL(0, WY).sNAME <> "" Then
                    '生徒の時間数（動的配列の中身）
                    m = CalALL(o, WY).iCNT
                    'もし時間数が0より多かったら
                    If m > 0 Then
                        ClassLessonSum = ClassLessonSum + m / 10 '時数加算
                        ClassLessonCount = ClassLessonCount + 1     '加算件数をカウント
                    End If
                End If
            Next
            If ClassLessonCount > 0 Then
                LessonAverages(WY) = ClassLessonSum / ClassLessonCount
            End If
        Next
        'クラスのカラム数
        For WY = 1 To LessonColumnMax
            If CalALL(0, WY).iNUM > 0 Then
                W1 = W1 + 1
            End If
        Next
        'ヘッダー出力
        WX = 0
        ' The period is built from the module-level PeriodStart/PeriodStartDay and
        ' PeriodEnd/PeriodEndDay values. WriteLine quotes each string field and separates the
        ' fields with commas.
        strKEINEN = PeriodStart & "/" & PeriodStartDay
        strM = PeriodEnd & "/" & PeriodEndDay
        WriteLine(s, "＜年間授業実績一覧表(偏差)＞", TAB(), TAB(), "計算期間", " ( ", strKEINEN, " から ", strM, "まで )")
        WriteLine(s, "")
        WY = 0
        Maxkyoka = 0
        'クラス数だけ繰り返し
        For m = 0 To ClassCount
            If CalALL(m, 0).sNAME <> "" Then
                Maxkyoka = Maxkyoka + 1
                WY = 0
                '教科だけ繰り返し
                For i = 0 To LessonColumnMax '最初に計画縦計
                    ' Column 0 is the total. Row 0 prints a blank cell and the total label; every
                    ' other row prints the class name and its deviation from LessonAverages(0).
                    If i = 0 Then '縦1列目出力
                        If m = 0 Then 'クラスタイトル　行初め
                            Write(s, "　", " 合 計 ")
                        Else '時間計 時間数
                            ' Non-negative deviations use the "+####0.0" format so they carry an
                            ' explicit plus sign, while negatives get their minus from the number
                            ' itself. Example: count 125 against an average of 10.0 prints "+2.5",
                            ' and count 75 prints "-2.5".
                            If (CDbl(CalALL(m, i).iCNT) / 10 - LessonAverages(i)) < 0 Then
                                Write(s, CalALL(m, i).sNAME, Trim(Format(CDbl(CalALL(m, i).iCNT) / 10 - LessonAverages(0), "####0.0")))
                            Else
                                Write(s, CalALL(m, i).sNAME, Trim(Format(CDbl(CalALL(m, i).iCNT) / 10 - LessonAverages(0), "+####0.0")))
                            End If
                        End If
                        WY = WY + 1
                    Else
                        ' A column with an empty title is skipped in every row, which keeps the
                        ' data rows aligned with the header row.
                        If CalALL(0, i).sNAME = "" Then
                        Else
                            If m = 0 Or i = 0 Then '左上空白+教科+計
                                Write(s, CalALL(m, i).sNAME)
                            Else
                                If (CDbl(CalALL(m, i).iCNT) / 10 - LessonAverages(i)) < 0 Then
                                    Write(s, Trim(Format(CDbl(CalALL(m, i).iCNT) / 10 - LessonAverages(i), "####0.0")))
                                Else
                                    Write(s, Trim(Format(CDbl(CalALL(m, i).iCNT) / 10 - LessonAverages(i), "+####0.0")))
                                End If
                            End If
                            WY = WY + 1
                        End If
                    End If
                Next
                '改行
                WriteLine(s)
            End If
        Next
        FileClose(s)
        With frmMsg ' プログレスバーフォームのタイミングプロパティをFalseに
            .Timer2.Enabled = False
            .picBox.Visible = False
            .Close()
        End With
        Call SetMousePtr(gintMOUSE_DEFAULT)
        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", , "出力終了")
        Exit Sub
' Reached only when FileOpen fails. The hourglass set earlier is restored here because the normal
' exit path is skipped.
PrnCALALLCLSHD: 'エラー時のこの処理へ飛ぶ
        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", , "オープンエラー")
        Err.Clear()
        Call SetMousePtr(gintMOUSE_DEFAULT)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Writes one block per selected class: a class-name line, a column-header line, one line per
    ''' lesson row and a total line. Returns False when no path is chosen or the file cannot be
    ''' opened, and True after writing.
    ''' </summary>
    Function prnCALCLSF() As Boolean
        Dim strKEINEN As String
        Dim strM As String
        Dim strSSNFname As String

        Dim strFNAME As String
        Dim intCL0 As Object
        Dim intSJL0 As Short
        Dim intPJL0 As Double
        Dim intMaxclass As Short
        Dim intLineCnt As Short

        fmdiSt.cdlgMdiOpen.FileName = "クラスの時数.txt"
        fmdiSt.cdlgMdiSave.FileName = "クラスの時数.txt"

        strFNAME = fstrGetPathName(gconstFilePrint)
        If strFNAME = "" Then
            prnCALCLSF = False
            Exit Function
        End If
        Call subJikanSu()
        '出力されるファイルが指定された場合
        strSSNFname = strFNAME
        ' intCL0 is an Object holding the file number from FreeFile; Option Strict Off lets it be
        ' passed where a number is expected.
        intCL0 = FreeFile()
        'ヘッダー出力
        '#########################################
        On Error GoTo PrnCALCLSHD
        FileOpen(intCL0, strSSNFname, OpenMode.Output)
        On Error GoTo 0
        '抽出期間の表示
        strKEINEN = PeriodStart & "/" & PeriodStartDay
        strM = PeriodEnd & "/" & PeriodEndDay
        WriteLine(intCL0, "＜クラスの年間授業実績＞", TAB(), TAB(), "計算期間", " ( ", strKEINEN, " から ", strM, "まで )")
        WriteLine(intCL0, "")

        Call SetMousePtr(gintMOUSE_HOURGLASS)
        intSJL0 = 0
        ' subClsNen fills ClassLessons and ClassLessonMax for the class. Entries 1 to
        ' ClassLessonMax are the lesson rows and entry 0 supplies the class total.
        For intMaxclass = 1 To ClassCount '標準クラス
            If gintPrnOptClass(intMaxclass) = 1 Then
                Call subClsNen(intMaxclass)
                ' Each class's total is written one block late. intPJL0 still holds the previous
                ' class's total, which is printed with a blank line before the next class header.
                ' intSJL0 only marks that a block has already been written. The last total is
                ' printed after the loop, so with no class selected a single 0.0 total line
                ' appears.
                If intSJL0 <> 0 Then
                    intSJL0 = intSJL0 + 1
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        WriteLine(intCL0, "合計時間", Format(CDbl(intPJL0), "#,##0.0"))
                    Else
                        WriteLine(intCL0, "合計分間", Format(CDbl(intPJL0), "#,##0.0"))
                    End If
                    WriteLine(intCL0, " ")
                    intPJL0 = 0
                End If
                intSJL0 = intSJL0 + 2
                WriteLine(intCL0, "クラス名", Trim(strCname(intMaxclass)))
                intSJL0 = intSJL0 + 1
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    WriteLine(intCL0, "科目名", "先生名", "授業実績時数", "授業時数/" & GIntPrint_DivideBy.ToString & "h")
                Else
                    WriteLine(intCL0, "科目名", "先生名", "授業実績分間", "授業分間/" & GIntPrint_DivideBy.ToString & "min")
                End If
                For intLineCnt = 1 To ClassLessonMax
                    ' intDivBy is set again from GIntPrint_DivideBy on every pass. Without this,
                    ' the hours branch multiplying it by 10 would compound across rows.
                    Dim intDivBy As Integer = GIntPrint_DivideBy
                    ' Mode 0 prints hours. intTimes is in tenths, so the divisor is scaled by 10
                    ' to match. Example: intTimes 700 with divisor 35 prints 70.0 and 700 / 350 =
                    ' 2.0. A setting of 0 or less falls back to 35.
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        If intDivBy <= 0 Then
                            intDivBy = 35
                        End If
                        intDivBy = intDivBy * 10
                        ' New String turns the stored character arrays into strings, and Trim
                        ' strips the padding before writing.
                        WriteLine(intCL0, Trim(New String(ClassLessons(intLineCnt).strLname)), Trim(New String(ClassLessons(intLineCnt).strTname)), Format(CDbl(ClassLessons(intLineCnt).intTimes) / 10, "#,##0.0"), Format(CDbl(ClassLessons(intLineCnt).intTimes) / intDivBy, "#,##0.0"))
                    Else
                        ' Minutes mode divides intMinutes directly and falls back to 1750 when the
                        ' setting is 0 or less. Example: 3500 minutes prints 3,500.0 and 2.0. The
                        ' header line still shows the raw GIntPrint_DivideBy value even when a
                        ' fallback divisor is used.
                        If intDivBy <= 0 Then
                            intDivBy = 1750
                        End If
                        WriteLine(intCL0, Trim(New String(ClassLessons(intLineCnt).strLname)), Trim(New String(ClassLessons(intLineCnt).strTname)), Format(CDbl(ClassLessons(intLineCnt).intMinutes), "#,##0.0"), Format(CDbl(ClassLessons(intLineCnt).intMinutes) / intDivBy, "#,##0.0"))
                    End If
                Next
                'クラスごとの合計時間　（基本時間と基本分間を除く）
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    '時間数
                    intPJL0 = CDbl(ClassLessons(0).intTimes) / 10
                Else
                    intPJL0 = CDbl(ClassLessons(0).intMinutes)
                End If
                ' gintDONE advances once for each class written.
                gintDONE = gintDONE + 1
            End If
        Next
        '最終クラスの合計時間　（基本時間と基本分間を除く）
        If GIntPrint_Hun_or_Jisuu = 0 Then
            WriteLine(intCL0, "合計時間", Format(CDbl(intPJL0), "#,##0.0"))
        Else
            WriteLine(intCL0, "合計分間", Format(CDbl(intPJL0), "#,##0.0"))
        End If
        intPJL0 = 0
        With frmMsg ' プログレスバーフォームのタイミングプロパティをFalseに
            .Timer2.Enabled = False
            .picBox.Visible = False
            .Close()
        End With
        Call SetMousePtr(gintMOUSE_DEFAULT)
        ' The file is closed after the progress form is shut and the pointer restored, and the
        ' function then returns True.
        FileClose(intCL0)
        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", , "出力終了")
        prnCALCLSF = True
        Exit Function
' The hourglass is set only after a successful open, so this path has no pointer to restore. The
' function returns its default of False.
PrnCALCLSHD: 'エラー時のこの処理へ飛ぶ
        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", , "オープンエラー")
        Err.Clear()
        Exit Function
    End Function
    ''' <summary>
    ''' Same layout as prnCALCLSF but for each selected teacher. subTeaNen fills TeacherLessons and
    ''' gintTeajyuKMAX, and rows show the class name where the class report shows the teacher name.
    ''' Totals again come from entry 0 and are printed one block late.
    ''' </summary>
    Function prnCALTEAF() As Boolean
        Dim strKEINEN As String
        Dim strM As String
        Dim strSSNFname As String

        Dim strFNAME As String
        Dim intCL0 As Object
        Dim intSJL0 As Short
        Dim intPJL0 As Double
        Dim intMaxclass As Short
        Dim intLineCnt As Short
        fmdiSt.cdlgMdiOpen.FileName = "先生の時数.txt"
        fmdiSt.cdlgMdiSave.FileName = "先生の時数.txt"

        strFNAME = fstrGetPathName(gconstFilePrint)
        If strFNAME = "" Then
            prnCALTEAF = False
            Exit Function
        End If
        Call subJikanSu()
        '出力されるファイルが指定された場合
        strSSNFname = strFNAME
        intCL0 = FreeFile()
        'ヘッダー出力
        '#########################################
        On Error GoTo PrnTEACSVHD
        FileOpen(intCL0, strSSNFname, OpenMode.Output)
        On Error GoTo 0
        '抽出期間の表示
        strKEINEN = PeriodStart & "/" & PeriodStartDay
        strM = PeriodEnd & "/" & PeriodEndDay
        WriteLine(intCL0, "＜先生の年間授業実績＞", TAB(), TAB(), "計算期間", " ( ", strKEINEN, " から ", strM, "まで )")
        WriteLine(intCL0, "")
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        intSJL0 = 0
        For intMaxclass = 1 To TeacherCount
            If gintPrnOptTeach(intMaxclass) = 1 Then
                Call subTeaNen(intMaxclass)
                If intSJL0 <> 0 Then
                    intSJL0 = intSJL0 + 1
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        WriteLine(intCL0, "合計時間", Format(CDbl(intPJL0), "#,##0.0"))
                    Else
                        WriteLine(intCL0, "合計分間", Format(CDbl(intPJL0), "#,##0.0"))
                    End If
                    WriteLine(intCL0, " ")
                    intPJL0 = 0
                End If
                intSJL0 = intSJL0 + 2
                WriteLine(intCL0, "先生名", Trim(strTname(intMaxclass)))
                intSJL0 = intSJL0 + 1
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    WriteLine(intCL0, "科目名", "クラス名", "授業実績時数", "授業時数/" & GIntPrint_DivideBy.ToString & "h")
                Else
                    WriteLine(intCL0, "科目名", "クラス名", "授業実績分間", "授業分間/" & GIntPrint_DivideBy.ToString & "min")
                End If
                For intLineCnt = 1 To gintTeajyuKMAX
                    ' Set again on each row for the same reason as in prnCALCLSF, since the hours
                    ' branch multiplies it by 10.
                    Dim intDivBy As Integer = GIntPrint_DivideBy
                    If GIntPrint_Hun_or_Jisuu = 0 Then
                        If intDivBy <= 0 Then
                            intDivBy = 35
                        End If
                        intDivBy = intDivBy * 10
                        WriteLine(intCL0, Trim(New String(TeacherLessons(intLineCnt).strLname)), Trim(New String(TeacherLessons(intLineCnt).strCname)), Format(CDbl(TeacherLessons(intLineCnt).intTimes) / 10, "#,##0.0"), Format(CDbl(TeacherLessons(intLineCnt).intTimes) / intDivBy, "#,##0.0"))
                    Else
                        If intDivBy <= 0 Then
                            intDivBy = 1750
                        End If
                        WriteLine(intCL0, Trim(New String(TeacherLessons(intLineCnt).strLname)), Trim(New String(TeacherLessons(intLineCnt).strCname)), Format(CDbl(TeacherLessons(intLineCnt).intMinutes), "#,##0.0"), Format(CDbl(TeacherLessons(intLineCnt).intMinutes) / intDivBy, "#,##0.0"))
                    End If
                Next
                '先生ごとの合計時間　（基本時間と基本分間を除く）
                If GIntPrint_Hun_or_Jisuu = 0 Then
                    ' This total is held until the next teacher's block starts, or until the loop
                    ' ends, before it is written.
                    intPJL0 = CDbl(TeacherLessons(0).intTimes) / 10
                Else
                    intPJL0 = CDbl(TeacherLessons(0).intMinutes)
                End If
                gintDONE = gintDONE + 1
            End If
        Next
        '最終先生の合計時間　（基本時間と基本分間を除く）
        If GIntPrint_Hun_or_Jisuu = 0 Then
            WriteLine(intCL0, "合計時間", Format(CDbl(intPJL0), "#,##0.0"))
        Else
            WriteLine(intCL0, "合計分間", Format(CDbl(intPJL0), "#,##0.0"))
        End If
        intPJL0 = 0
        With frmMsg ' プログレスバーフォームのタイミングプロパティをFalseに
            .Timer2.Enabled = False
            .picBox.Visible = False
            .Close()
        End With
        Call SetMousePtr(gintMOUSE_DEFAULT)
        FileClose(intCL0)
        MsgBox("CSVﾌｧｲﾙへの出力が終了しました", , "出力終了")
        prnCALTEAF = True
        Exit Function
' Returns the default of False. No file was opened, so there is nothing to close.
PrnTEACSVHD: 'エラー時のこの処理へ飛ぶ
        MsgBox("指定のﾌｧｲﾙはｵｰﾌﾟﾝできません。出力を中止します。他ｱﾌﾟﾘｹｰｼｮﾝで使用中かもしれません", , "オープンエラー")
        Err.Clear()
        Exit Function
    End Function
End Module
