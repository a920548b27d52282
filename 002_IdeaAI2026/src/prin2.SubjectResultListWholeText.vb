' Writes a timetable listing of lessons to a text file, one cell per day and period, as
' comma-separated quoted fields through the Visual Basic file functions. The listing is a title
' line, an optional day header, a period header, and then up to four rows for each print-table
' entry: teacher, class, room and a per-cell name. The shared globals gintLCflg set which rows
' appear and in what order. sPLSNJCRLT fills one tblCRLTStar for each cell, and its indices select
' names from the Teach, Class_Renamed and Room tables. FontBI separately rebuilds the shared PFont
' with bold and italic chosen from the global font settings.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module prin2

    ''' <summary>
    ''' Gets the save path, writes the headers and data rows, then closes the file. Errors raised
    ''' after the handler is armed are turned into a Japanese message box, and some of them offer a
    ''' retry.
    ''' </summary>
    Public Sub prnLsnKekaRanFA()
        '処理済2011/3/31


        Dim i As String  '保存ファイル名

        Dim IFILENUM, Temp, k, kk, kkk As Integer
        Dim text As String
        Dim work, sBuf, sBuf2 As String
        Dim wRm As String
        Dim ii2() As String

        ' 時間割を格納するための構造体
        Dim WK6star As tblCRLTStar

        Dim iLSNNum As Integer
        Dim iPrnCnt As Integer
        Dim iLFlg As Integer

        i = MainAndSub.fstrGetPathName(-8, "科目一覧.txt") '失敗した時は、""で戻る

        ' When the path lookup fails or is cancelled, the method ends without creating a file or
        ' showing any message.
        If i = "" Then Exit Sub

        ' copy =========================
        ' 科目数を合わせる
        sPLSNJCount(WKintPrnOptLesson)

        '２．（１）授業を一覧表にする。
        intLetters = gintCLetters
        If gintCLetters = 6 Then intLetters = 99

        text = i               ' IDファイル名

        ' The handler is armed only after this point, so errors from the path lookup or
        ' sPLSNJCount are not caught by the messages below.
        IFILENUM = FreeFile()
        On Error GoTo prnLsnKekaRanFA_Err

        ' Output mode creates the file or truncates an existing one.
        FileOpen(IFILENUM, text, OpenMode.Output)
        '見出し文言

        WriteLine(IFILENUM, "＜科目の授業時間割一覧＞")
        ' ii2 holds 256 slots, indexed from 1 as (day-1)*gintHour+period, so gintDay*gintHour must
        ' stay at or below 255. A larger grid raises an index error, which ends in the general
        ' error message.
        ReDim ii2(255)
        ii2 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        For k = 1 To gintDay
            If gintCSVDATE = 1 Then
                ' Only the first period of each day gets a label. For example, with gintHour = 6,
                ' day 3 goes to slot 13, and slots 14 to 18 stay empty, so the label sits over
                ' that day's first column.
                ii2((k - 1) * gintHour + 1) = gstrCSVDATE(k)
            Else
                ii2((k - 1) * gintHour + 1) = gstrDay(k)
            End If
        Next k
        ' The day row is written only when gintOBIFLG is zero or less. In that mode the period row
        ' below shows gstrHour names.
        If gintOBIFLG <= 0 Then
            ' The leading " " fills the first column, which in the data rows holds the lesson
            ' name.
            Write(IFILENUM, " ")
            For k = 1 To gintDay * gintHour

                Write(IFILENUM, ii2(k))

            Next k
            ' WriteLine with an empty string ends the row and adds one more empty quoted field.
            ' Every row in this file ends this way.
            WriteLine(IFILENUM, "")
        End If
        '曜日出力
        ii2 = New String() {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

        Write(IFILENUM, " ")
        ' Period header row: with gintOBIFLG above zero it prints gintobiNum for each cell, and a
        ' blank for zero or negative values; otherwise it prints the period names.
        For kkk = 1 To gintDay             ' 曜日 0 to 5 Or 6
            For kk = 1 To gintHour            ' 時限 0 to 7 Or 8
                If gintOBIFLG > 0 Then
                    Temp = gintobiNum(kkk, kk)
                    If Temp > 0 Then
                        Write(IFILENUM, CStr(Temp))
                    Else
                        Write(IFILENUM, " ")
                    End If
                Else
                    Write(IFILENUM, gstrHour(kk))
                End If
            Next kk
        Next kkk
        WriteLine(IFILENUM, "")

        work = ""
        ' Element 0 of WKPrnTable stores the entry count, and real entries start at index 1. When
        ' the count is 0, only the header rows are written.
        If WKPrnTable(0).iNum > 0 Then

            ' gintLCflg maps each row kind (1 teacher, 2 class, 3 per-cell name, 4 room) to an
            ' output position from 1 to 4. Each pass of iLFlg prints the kinds whose position
            ' equals it. For example, gintLCflg(2)=1, gintLCflg(1)=2, gintLCflg(4)=3 and
            ' gintLCflg(3)=0 print the class row, then the teacher row, then the room row, and
            ' omit the name row. Kinds that share a position print in the order teacher, class,
            ' room, name.
            For iPrnCnt = 1 To WKPrnTable(0).iNum

                'Mode & ID Num
                iLSNNum = WKPrnTable(iPrnCnt).iNum

                'Mode値による振り分け
                For iLFlg = 1 To 4  ' 項目数

                    '３種類の印刷が可能ですか？１箇所の印刷実行を意味します.
                    If gintLCflg(1) = iLFlg Then

                        ' The lesson name appears only on the row printed at position 1 and only
                        ' when the entry's iCNT is 1. Every other row starts with sPH alone.
                        If iLFlg = 1 And WKPrnTable(iPrnCnt).iCNT = 1 Then
                            Write(IFILENUM, sPH & Trim(Lesson(iLSNNum).strName))
                        Else
                            Write(IFILENUM, sPH)
                        End If

                        For kkk = 1 To gintDay             ' 曜日 0 to 5 Or 6
                            For kk = 1 To gintHour            ' 時限 0 to 7 Or 8

                                ' 時間割h取得
                                sPLSNJCRLT(kkk, kk, WKPrnTable(iPrnCnt), WK6star)

                                'RYAKU使用？
                                Select Case gintCSVRYAKU
                                    ' gintCSVRYAKU selects strName, strName1 or strName2, and
                                    ' fstrMoji then cuts the name using gintCLetters.
                                    Case 0
                                        '正式名称or略称？
                                        work = fstrMoji(Teach(WK6star.intT).strName, gintCLetters, 1)

                                    Case 1
                                        '正式名称or略称？
                                        work = fstrMoji(Teach(WK6star.intT).strName1, gintCLetters, 1)

                                    Case 2
                                        '正式名称or略称？
                                        work = fstrMoji(Teach(WK6star.intT).strName2, gintCLetters, 1)
                                End Select

                                ' sPH is added only to non-empty names, so a free cell is written
                                ' as an empty field.
                                If work <> "" Then work = sPH & work

                                Write(IFILENUM, work)

                            Next kk
                        Next kkk
                        WriteLine(IFILENUM, "")
                    End If

                    '３種類の印刷が可能ですか？１箇所の印刷実行を意味します.
                    If gintLCflg(2) = iLFlg Then


                        If iLFlg = 1 And WKPrnTable(iPrnCnt).iCNT = 1 Then
                            Write(IFILENUM, sPH & Trim(Lesson(iLSNNum).strName))
                        Else
                            Write(IFILENUM, sPH)
                        End If

                        For kkk = 1 To gintDay             ' 曜日 0 to 5 Or 6
                            For kk = 1 To gintHour            ' 時限 0 to 7 Or 8

                                ' 時間割h取得
                                sPLSNJCRLT(kkk, kk, WKPrnTable(iPrnCnt), WK6star)

                                'RYAKU使用？
                                Select Case gintCSVRYAKU
                                    ' Same pattern as the teacher row, but it reads the class
                                    ' table through WK6star.intC.
                                    Case 0
                                        '正式名称or略称？
                                        sBuf = fstrMoji(Class_Renamed(WK6star.intC).strName, gintCLetters, 1)

                                    Case 1
                                        '正式名称or略称？
                                        sBuf = fstrMoji(Class_Renamed(WK6star.intC).strName1, gintCLetters, 1)

                                    Case 2
                                        '正式名称or略称？
                                        sBuf = fstrMoji(Class_Renamed(WK6star.intC).strName2, gintCLetters, 1)
                                End Select

                                If sBuf <> "" Then sBuf = sPH & sBuf

                                Write(IFILENUM, sBuf)

                            Next kk
                        Next kkk
                        WriteLine(IFILENUM, "")
                    End If

                    '３種類の印刷が可能ですか？１箇所の印刷実行を意味します.
                    If gintLCflg(4) = iLFlg Then

                        If iLFlg = 1 And WKPrnTable(iPrnCnt).iCNT = 1 Then
                            Write(IFILENUM, sPH & Trim(Lesson(iLSNNum).strName))
                        Else
                            Write(IFILENUM, sPH)
                        End If

                        For kkk = 1 To gintDay             ' 曜日 0 to 5 Or 6
                            For kk = 1 To gintHour            ' 時限 0 to 7 Or 8

                                ' 時間割h取得
                                sPLSNJCRLT(kkk, kk, WKPrnTable(iPrnCnt), WK6star)

                                'RYAKU使用？
                                Select Case gintCSVRYAKU
                                    ' Same pattern again, reading the room table through
                                    ' WK6star.intR.
                                    Case 0
                                        '正式名称or略称？
                                        wRm = fstrMoji(Room(WK6star.intR).strName, gintCLetters, 1)

                                    Case 1
                                        '正式名称or略称？
                                        wRm = fstrMoji(Room(WK6star.intR).strName1, gintCLetters, 1)

                                    Case 2
                                        '正式名称or略称？
                                        wRm = fstrMoji(Room(WK6star.intR).strName2, gintCLetters, 1)
                                End Select

                                If wRm <> "" Then wRm = sPH & wRm

                                Write(IFILENUM, wRm)

                            Next kk
                        Next kkk
                        WriteLine(IFILENUM, "")
                    End If

                    '３種類の印刷が可能ですか？１箇所の印刷実行を意味します.
                    If gintLCflg(3) = iLFlg Then

                        If iLFlg = 1 And WKPrnTable(iPrnCnt).iCNT = 1 Then
                            Write(IFILENUM, sPH & Trim(Lesson(iLSNNum).strName))
                        Else
                            Write(IFILENUM, sPH)
                        End If

                        For kkk = 1 To gintDay             ' 曜日 0 to 5 Or 6
                            For kk = 1 To gintHour            ' 時限 0 to 7 Or 8

                                ' 時間割h取得
                                sPLSNJCRLT(kkk, kk, WKPrnTable(iPrnCnt), WK6star)

                                ' This row takes sName straight from the cell record, so
                                ' gintCSVRYAKU does not affect it.
                                sBuf2 = fstrMoji(WK6star.sName, gintCLetters, 1)
                                If sBuf2 <> "" Then sBuf2 = sPH & sBuf2

                                Write(IFILENUM, sBuf2)

                            Next kk
                        Next kkk
                        WriteLine(IFILENUM, "")
                    End If

                Next iLFlg

            Next iPrnCnt

        End If

        ' Closes the file on the normal path only. The error path closes it separately at the end.
        FileClose(IFILENUM)

        ' The completion message appears only when GBolTextFile is set. Otherwise the method
        ' finishes silently.
        If GBolTextFile Then
            MessageBox.Show(MDI2020.Instance, printEnd, "終了")

        End If
        Exit Sub

prnLsnKekaRanFA_Err:

        ' These are the standard Visual Basic run-time error numbers for file not found, file
        ' already open, device I/O, disk full, permission denied, device unavailable or not ready,
        ' and path or access errors. Each number gets its own Japanese message.
        Select Case Err.Number
            Case 53
                MessageBox.Show(MDI2020.Instance, "指定されたファイルが見つかりません。", "エラー",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 55
                MessageBox.Show(MDI2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 57
                MessageBox.Show(MDI2020.Instance, "デバイス I/O エラーが起きました。", "エラー",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 61
                MessageBox.Show(MDI2020.Instance, "ディスクの空き容量が不足しています。", "エラー",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 70
                If MessageBox.Show(MDI2020.Instance, "ディスクに書き込みできません。", "エラー",
                                   MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    ' Resume runs the failing statement again, whether that is FileOpen or a
                    ' Write, so Retry can loop until the disk accepts the data. Cancel falls
                    ' through to the cleanup below.
                    Resume
                End If
            Case 68, 71
                If MessageBox.Show(MDI2020.Instance, "ディスクの準備ができていません。", "エラー",
                                   MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Retry Then
                    Resume
                End If
            Case 75, 76
                MessageBox.Show(MDI2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。",
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                MessageBox.Show(MDI2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。",
                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        ' Clearing the active error lets the Resume Next that follows take effect. The final
        ' FileClose then cannot raise a second error when the file never opened.
        On Error GoTo -1
        On Error Resume Next
        FileClose(IFILENUM)
    End Sub

    ''' <summary>
    ''' Replaces the shared PFont with a font of the same family and size, but with a style built
    ''' from gstrRFontBold and gstrRFontItalic. The style is inverted when gintIttePrintFLG and
    ''' ItteVFLG are both positive.
    ''' </summary>
    Sub FontBI(ByVal ItteVFLG As Short)

        If gintIttePrintFLG > 0 And ItteVFLG > 0 Then
            ' Inverted case: with bold set and italic unset, the expression gives Regular Or
            ' Italic, which is Italic, because Regular is zero and adds no flag.
            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(IIf(gstrRFontBold = True, FontStyle.Regular, FontStyle.Bold) Or IIf(gstrRFontItalic = True, FontStyle.Regular, FontStyle.Italic), FontStyle))
        Else
            PFont = New System.Drawing.Font(PFont.FontFamily, PFont.SizeInPoints, CType(IIf(gstrRFontBold = True, FontStyle.Bold, FontStyle.Regular) Or IIf(gstrRFontItalic = True, FontStyle.Italic, FontStyle.Regular), FontStyle))
        End If

    End Sub

    ''' <summary>
    ''' Per-cell record that sPLSNJCRLT fills. intC, intR and intT index the class, room and teacher
    ''' tables, and sName is printed directly as its own row.
    ''' </summary>
    Public Structure tblCRLTStar
        Dim intC As Integer
        Dim intR As Integer
        Dim intL As Integer
        Dim intT As Integer
        Dim KakuFLG As String
        Dim sName As String
    End Structure

End Module
