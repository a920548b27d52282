' Writes a framed set of HTML pages showing each selected teacher's timetable, and provides
' helpers that choose display or print colours from the Class_Renamed, Room, Lesson, Sentaku,
' JUGYO and Teach entries. prnTeaKekaDispHFr first writes the frameset at the chosen path, then a
' menu page numbered 000, then one page per selected teacher numbered 001 upward. The menu links
' and the teacher pages are numbered in the same loop order, so they must stay in step. The colour
' helpers read shared global flags and counts. The control overloads set ForeColor directly, while
' the Object overloads store a brush in the shared PBrush for later drawing code. Every helper
' swallows exceptions, so a failed lookup leaves the previous colour or brush in place.
Option Strict Off
Option Explicit On

#Region "System.Reflection宣言"
Imports System.Reflection
#End Region

Imports System.Drawing.Printing
Partial Module prin

    '//**************************************************************
    '//	関数名	：prnTeaKekaDispHFr
    '//	機能		：先生毎結果HTML枠作成
    '//**************************************************************
    Public Sub prnTeaKekaDispHFr()
        Dim INZA As String
        Dim DrvNAME As String
        Dim DirNAME As String
        Dim FileName As String
        Dim Ext1 As String
        Dim Ext2 As String
        Dim ExtS2 As Integer
        Dim FNO As Integer
        Dim INODAY As Integer
        ' Declared as Object so that the array returned by Split can be indexed late-bound, which
        ' Option Strict Off allows.
        Dim WKSTR As Object
        Dim aryJSCH() As String
        Dim aryJSLH() As String
        Dim aryJSRH() As String
        Dim aryJJSSH() As String
        Dim WARI_DAY As Integer
        Dim KYOKA_NO As String
        Dim SNO As Integer
        Dim Week As Integer
        Dim WeekP() As String
        Dim Ctr As Integer
        Dim DAY As Integer
        Dim I_No As Integer
        Dim JIGEN As Integer

        '//クラス数なしでＯＫ＠２００１．１２．１８

        '//弱点対応＠２００２．５．７

        If WKintPrnOptTeach(0).iNum = 0 Then Exit Sub

        ' An empty path means nothing is written and no message is shown. Otherwise the path is
        ' split so the sub-pages can be written beside the frameset file.
        INZA = MainAndSub.fstrGetPathName(-16, "TeachJikan.html")
        If INZA = "" Then
            '//    処理なし
        Else
            ' Both names are filled by reference. DrvNAME is later used as the folder for the
            ' sub-pages, and DirNAME is split on dots, so it holds the file name.
            SeparatePathAndFileName(INZA, DrvNAME, DirNAME)

            ' Ext1 is the first dot-separated piece and Ext2 the last. For example,
            ' "TeachJikan.html" gives Ext1 = "TeachJikan" and Ext2 = "html", so the sub-pages are
            ' named TeachJikan000.html, TeachJikan001.html and so on. For a name with more dots,
            ' such as "a.b.html", the middle pieces are dropped and the pages become a000.html and
            ' so on.
            WKSTR = Split(DirNAME, ".", 100, CompareMethod.Text)
            ExtS2 = UBound(WKSTR)
            Ext1 = WKSTR(0)
            Ext2 = WKSTR(ExtS2)

            ' The value passed to fstrMoji as the length for day headings is gintLetters, except
            ' that 6 is mapped to 99.
            intLetters = gintLetters
            If gintLetters = 6 Then
                intLetters = 99
            End If
            '//フレームの作成はひとつ
            FileName = INZA

            '// OPEN
            FNO = FreeFile()
            ' The handler covers the open and the writes up to FileClose.
            On Error GoTo 2
            ' The frameset is written to the full chosen path. It has a 15% left frame that loads
            ' the menu page 000 and a main frame named mainA that first loads page 001. The menu
            ' links target mainA, so the two names must match.
            FileOpen(FNO, FileName, OpenMode.Output)

            PrintLine(FNO, "<html>")
            PrintLine(FNO, "<head>")
            PrintLine(FNO, "<Title>＜先生の授業時間割＞</Title>")
            PrintLine(FNO, "</head>")
            PrintLine(FNO, "<frameset cols=""15%,*"" framespacing=""1"" border=""1"" frameborder=""2"" > ")
            PrintLine(FNO, "  <frame name=""menu"" target=""mainA"" src=""" & Ext1 & "000." & Ext2 & """scrolling=""auto"" > ")
            PrintLine(FNO, "  <frame name=""mainA"" target=""_self"" src=""" & Ext1 & "001." & Ext2 & """scrolling=""auto"" > ")
            PrintLine(FNO, "</frameset>")
            PrintLine(FNO, "</html>")

            '// CLOSE
            FileClose(FNO)
            ' Turns the error handler off between files, so an error raised before the next On
            ' Error GoTo 2 is not routed to the handler.
            On Error GoTo 0

            '//メニューの作成
            FileName = DrvNAME & "\" & Ext1 & "000." & Ext2

            '// OPEN
            FNO = FreeFile()
            On Error GoTo 2
            FileOpen(FNO, FileName, OpenMode.Output)

            PrintLine(FNO, "<html>")
            PrintLine(FNO, "<head>")
            PrintLine(FNO, "<Title>＜先生の授業時間割＞</Title>")
            PrintLine(FNO, "</head>")
            PrintLine(FNO, "<body>")
            '//サイズ指定
            PrintLine(FNO, "<font size=""" & Define.gstrHTMLSize & """>")
            ' This anchor is the page's TOP target.
            PrintLine(FNO, "<A NAME=""TOP""></A>")
            Print(FNO, "<p>＜先生の授業時間割＞<br></p>")
            ' ChrW(&H3000) is the Unicode ideographic space, used as an indent. The link targets
            ' _top, so it replaces the whole frameset rather than only the menu frame.
            Print(FNO, ("" & ChrW(&H3000) & "<A href=""" & Define.gstrHTMLHome & """target=""_top"">戻る</A><br><p>"))
            SNO = 0

            ' Links are numbered by SNO, counting from 1 in selection order rather than by teacher
            ' index. SNO = 7 gives Right("000" & "7", 3) = "007". Only the last three digits are
            ' kept.
            For I_No = 1 To WKintPrnOptTeach(0).iNum
                ' Element 0 of WKintPrnOptTeach holds the count. Elements 1 onward hold indexes
                ' into Define.Teach.
                Ctr = WKintPrnOptTeach(I_No).iNum
                SNO = SNO + 1
                PrintLine(FNO, "<A href=""" & Ext1 & Right("000" & Trim(SNO), 3) & "." & Ext2 & """ target=""mainA"">" & Trim(Define.Teach(Ctr).strName) & "</A><br>")
            Next

            PrintLine(FNO, "<br>")
            Print(FNO, ("" & ChrW(&H3000) & "<A href=""" & Define.gstrHTMLHome & """target=""_top"">戻る</A><br><p>"))
            '//サイズ指定ここまで
            PrintLine(FNO, "</font>")
            PrintLine(FNO, "</body>")
            PrintLine(FNO, "</html>")

            '// CLOSE
            FileClose(FNO)
            On Error GoTo 0

            '//２００２．５．１０
            SNO = 0
            KYOKA_NO = ""
            ' Day headings are indexed from 1 by day, so slot 0 is never used. The array has 15
            ' slots.
            WeekP = New String(14) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

            '//ＣＳＶ変換対応＠２００１．１２．１８

            For DAY = 1 To Define.gintDay
                ' When gintPrintDATE is 1, the headings are the printed dates. Otherwise they are
                ' the day names shortened by fstrMoji to intLetters.
                If gintPrintDATE = 1 Then
                    WeekP(DAY) = gstrPrintDATE(DAY)
                Else
                    WeekP(DAY) = fstrMoji(Define.gstrDay(DAY), intLetters, 1)
                End If
            Next

            '//ＣＳＶ変換対応ここまで
            '//★情報問19　202006
            '//幅１００％が狭かったので幅と罫線太さは変える。　
            WARI_DAY = Int(90 / Define.gintDay)

            ' These sizes are only a starting point; the arrays are replaced with fresh 17-slot
            ' arrays for every period below.
            ReDim aryJSLH(16)
            ReDim aryJJSSH(16)
            ReDim aryJSRH(16)
            ReDim aryJSCH(16)

            ' SNO was reset to 0 above, so this loop repeats the menu numbering exactly. The nth
            ' selected teacher therefore gets the page that the nth menu link points to.
            For I_No = 1 To WKintPrnOptTeach(0).iNum

                Ctr = WKintPrnOptTeach(I_No).iNum
                SNO = SNO + 1

                FileName = DrvNAME & "\" & Ext1 & Right("000" & Trim(SNO), 3) & "." & Ext2

                '// OPEN
                FNO = FreeFile()
                ' The handler is re-armed for each teacher page and stays active until the loop
                ' ends. A failure on one page jumps to the handler, so later pages are not
                ' written.
                On Error GoTo 2
                FileOpen(FNO, FileName, OpenMode.Output)
                PrintLine(FNO, "<html>")
                PrintLine(FNO, "<head>")
                PrintLine(FNO, "<Title>＜先生の授業時間割＞</Title>")
                PrintLine(FNO, "</head>")
                PrintLine(FNO, "<body>")
                '//サイズ指定
                PrintLine(FNO, "<font size=""" & Define.gstrHTMLSize & """>")
                INODAY = 0

                ' When teacher colouring is on, the name is wrapped in a font tag whose colour
                ' comes from fstrRGBbColor applied to the teacher's stored colour value.
                If Define.gintTColorFlg = 1 Then
                    PrintLine(FNO, "<p>先生：　<font color=" & fstrRGBbColor(Define.Teach(Ctr).lngColor) & ">" & Trim(Define.Teach(Ctr).strName) & "</font><br>")
                Else
                    PrintLine(FNO, "<p>先生：　" & Trim(Define.Teach(Ctr).strName) & "<br>")
                End If
                '//２００１．２．２０
                PrintLine(FNO, " ")

                ' The table is 95% wide.
                PrintLine(FNO, ("<table border width=""95%""; cellpadding = ""4"" > "))

                PrintLine(FNO, "<tr>")
                PrintLine(FNO, ("<td width=""5%""> </td>"))
                '//２００２．３．２４　弱点対応

                For DAY = 1 To Define.gintDay
                    ' The WARI_DAY column width divides 90% among the days, truncated. For
                    ' example, 6 days gives Int(15) = 15% each and 5 days gives 18%, beside the 5%
                    ' period column.
                    PrintLine(FNO, ("<td width=""" & WARI_DAY & "%""><font size=""" & Define.gstrHTMLSize & """>" & "<center>" & Trim(WeekP(DAY)) & "</center></font></td>"))
                Next DAY

                PrintLine(FNO, "</tr>")

                '////  行登録部

                For JIGEN = 1 To Define.gintHour

                    ' The arrays are reset for each period so that text from the previous period
                    ' cannot appear in a day cell.
                    aryJSLH = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    aryJJSSH = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    aryJSRH = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                    aryJSCH = New String(16) {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                    For DAY = 1 To Define.gintDay

                        '授業時数を出さない課題対応で０でないとコンマがない、つまり０を印字するしりーず　２０１５，７，１７

                        Week = (DAY - 1) * 8 + JIGEN
                        If InTeach2020(Ctr).DDHH(DAY)(JIGEN).IntNumZero < 1 Then
                        Else
                            INODAY = INODAY + 1
                        End If
                        ' The four helpers each render one text line from the same cell,
                        ' InTeach2020(Ctr).DDHH(DAY)(JIGEN), which is indexed by day and then
                        ' period. The same teacher index and the argument 4 are passed to each
                        ' helper.
                        aryJSLH(DAY) = fstrJSLH(InTeach2020(Ctr).DDHH(DAY)(JIGEN), Ctr, 4)
                        aryJSCH(DAY) = fstrJSCH(InTeach2020(Ctr).DDHH(DAY)(JIGEN), Ctr, 4)
                        aryJSRH(DAY) = fstrJSRH(InTeach2020(Ctr).DDHH(DAY)(JIGEN), Ctr, 4)
                        aryJJSSH(DAY) = fstrJJSSH(InTeach2020(Ctr).DDHH(DAY)(JIGEN), Ctr, 4)

                        '//２００２．４．２３　
                        '//２００１．２．９　ここまで
                    Next DAY

                    PrintLine(FNO, "<tr>")
                    ' The row header is the period name from gstrHour for this JIGEN.
                    PrintLine(FNO, "<td><font size=""" & Define.gstrHTMLSize & """>" & "<center>" & Trim(Define.gstrHour(JIGEN)) & "</center></font></td>")
                    For DAY = 1 To Define.gintDay
                        Print(FNO, "<td><font size=""" & Define.gstrHTMLSize & """>")
                        ' The gintTHflg switches are checked in the order 1, 2, 4, 3. Each enabled
                        ' line ends with <br>, except the aryJJSSH line (flag 3), which is written
                        ' last with nothing after it.
                        If gintTHflg(1) > 0 Then
                            Print(FNO, Trim(aryJSLH(DAY)) & "<br>")
                        End If
                        If gintTHflg(2) > 0 Then
                            Print(FNO, Trim(aryJSCH(DAY)) & "<br>")
                        End If
                        If gintTHflg(4) > 0 Then
                            Print(FNO, Trim(aryJSRH(DAY)) & "<br>")
                        End If
                        If gintTHflg(3) > 0 Then
                            Print(FNO, Trim(aryJJSSH(DAY)))
                        End If
                        PrintLine(FNO, "</font></td>")
                    Next DAY
                    PrintLine(FNO, "</tr>")

                Next JIGEN

                PrintLine(FNO, "</table><p>")
                PrintLine(FNO, "<br><p>")
                INODAY = 0
                PrintLine(FNO, "</font>")

                PrintLine(FNO, "</body>")
                PrintLine(FNO, "</html>")

                '// CLOSE
                FileClose(FNO)
            Next I_No

            ' A completion message is shown only when GBolTextFile is True, after every teacher
            ' page has been written.
            If GBolTextFile = True Then '//自動の場合はＭＳＧを出さない
                MessageBox.Show(mdi2020.Instance, printEnd, "終了")
            End If

        End If

        ' Stops the normal path here so it does not fall through into the error handler below.
        Exit Sub

2:

        '//ＥＲＲＯＲ処理場所
        Select Case Err.Number
            '//選択されたファイルがありません
            Case 53
                ' The cases use Visual Basic runtime error numbers. For 70, 68 and 71, choosing
                ' Retry runs Resume, which re-executes the statement that failed, such as the
                ' FileOpen. Every other case, and Cancel, continues to the cleanup below.
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '//ＶＥＲ２６．３．２開発中（２００４．４）
            Case 55
                MessageBox.Show(mdi2020.Instance, "指定されたファイルが使用中か、指定したフォルダが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case 57
                MessageBox.Show(mdi2020.Instance, "デバイス I/O エラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)   '//デバイスＩ／Ｏ
            Case 61
                MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '//ファイル書込み権限なし
            Case 70
                If MessageBox.Show(mdi2020.Instance, "ディスクに書き込みできません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Retry Then Resume
                '//ファイル書込み不可（ディスク）
            Case 68, 71
                If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Retry Then Resume
                '//パスまたは、フォルダが見つからない
            Case 75, 76
                MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。ディスクに書き込みできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                MessageBox.Show(mdi2020.Instance, "保存の作業中にエラーが起きました。エラー原因を取り除いて、やり直してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
        ' On Error GoTo -1 clears the active error so that On Error Resume Next can take effect
        ' inside the handler. The FileClose then closes whatever FNO refers to, ignoring any error
        ' if it is not open. The sub ends after this, so remaining pages are skipped.
        On Error GoTo -1
        On Error Resume Next
        FileClose(FNO)
    End Sub

    '//****************************************************************
    '//   関数名     :    prnCColorSet()
    '//   機能      :    クラス配色
    '//   備考      :    上記の関数の共有部分
    '//****************************************************************
    Public Sub prnCColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef CC As Integer)
        ' Uses the class colour only when gintCColorFlg is 1 and CC does not exceed gintClass;
        ' otherwise the text is black. lngColor holds an OLE colour, which ColorTranslator.FromOle
        ' converts. If the lookup throws, the exception is swallowed and ForeColor keeps its
        ' previous value.
        Try
            If gintCColorFlg = 1 Then
                If CC <= gintClass Then
                    prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Class_Renamed(CC).lngColor)
                Else
                    prnOBJ.ForeColor = System.Drawing.Color.Black
                End If
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    '// OverLoadメソッド ver. 2018
    Public Sub prnCColorSet(ByRef prnOBJ As Object, ByRef CC As Integer)
        ' This overload does not use prnOBJ. Its result goes to the shared PBrush, which drawing
        ' code reads afterwards. Each coloured call creates a new SolidBrush, while the black
        ' cases reuse the shared Brushes.Black.
        Try
            If gintCColorFlg = 1 Then
                If CC <= gintClass Then
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Class_Renamed(CC).lngColor))
                Else
                    PBrush = System.Drawing.Brushes.Black
                End If
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    '**** 上記をPBrushに合わせる
    '//****************************************************************
    '//   関数名     :    prnRColorSet()
    '//   機能      :    教室配色
    '//   備考      :    上記の関数の共有部分
    '//****************************************************************
    Public Sub prnRColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef RR As Integer)
        ' Applies the same rule as the class version to rooms: the colour is used only when
        ' gintRColorFlg is 1 and RR does not exceed gintRoom.
        Try
            If gintRColorFlg = 1 Then
                If RR <= gintRoom Then
                    prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Room(RR).lngColor)
                Else
                    prnOBJ.ForeColor = System.Drawing.Color.Black
                End If
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This is the PBrush form of the room colour rule. prnOBJ is not used.
    ''' </summary>
    Public Sub prnRColorSet(ByRef prnOBJ As Object, ByRef RR As Integer)
        Try
            If gintRColorFlg = 1 Then
                If RR <= gintRoom Then
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Room(RR).lngColor))
                Else
                    PBrush = System.Drawing.Brushes.Black
                End If
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    '//****************************************************************
    '//   関数名     :    prnLColorSet()
    '//   機能      :    科目配色
    '//   備考      :    上記の関数の共有部分
    '//****************************************************************
    Public Sub prnLColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef LL As Integer)
        ' Lesson colours follow the same rule, gated by gintLColorFlg and bounded by gintLesson.
        Try
            If gintLColorFlg = 1 Then
                If LL <= gintLesson Then
                    prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Lesson(LL).lngColor)
                Else
                    prnOBJ.ForeColor = System.Drawing.Color.Black
                End If
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This is the PBrush form of the lesson colour rule. It leaves the old brush in place if
    ''' Lesson(LL) cannot be read.
    ''' </summary>
    Public Sub prnLColorSet(ByRef prnOBJ As Object, ByRef LL As Integer)
        Try
            If gintLColorFlg = 1 Then
                If LL <= gintLesson Then
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Lesson(LL).lngColor))
                Else
                    PBrush = System.Drawing.Brushes.Black
                End If
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    '//****************************************************************
    '//   関数名     :    prnSColorSet()
    '//   機能      :    選択担当者配色
    '//   備考      :    上記の関数の共有部分
    '//****************************************************************
    Public Sub prnSColorSet(ByRef prnOBJ As System.Windows.Forms.RadioButton, ByRef SS As Integer)
        ' The Sentaku colour is gated by gintSColorFlg and bounded by gintSJyugyo. This overload
        ' serves RadioButton controls.
        Try
            If gintSColorFlg = 1 Then
                If SS <= gintSJyugyo Then
                    prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SS).lngColor)
                Else
                    prnOBJ.ForeColor = System.Drawing.Color.Black
                End If
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This is the CheckBox overload of the same Sentaku rule, with identical gating.
    ''' </summary>
    Public Sub prnSColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef SS As Integer)
        Try
            If gintSColorFlg = 1 Then
                If SS <= gintSJyugyo Then
                    prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(Sentaku(SS).lngColor)
                Else
                    prnOBJ.ForeColor = System.Drawing.Color.Black
                End If
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This is the PBrush form of the Sentaku rule. prnOBJ is not used.
    ''' </summary>
    Public Sub prnSColorSet(ByRef prnOBJ As Object, ByRef SS As Integer)
        Try
            If gintSColorFlg = 1 Then
                If SS <= gintSJyugyo Then
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Sentaku(SS).lngColor))
                Else
                    PBrush = System.Drawing.Brushes.Black
                End If
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The JUGYO colour is used only when gintJColorFlg is exactly 1. The five-argument overload
    ''' below reads the same flag with different meanings.
    ''' </summary>
    Public Sub prnJColorSet(ByRef prnOBJ As System.Windows.Forms.CheckBox, ByRef JJ As Integer)
        Try
            If gintJColorFlg = 1 Then
                If JJ <= gintJyugyo Then
                    prnOBJ.ForeColor = System.Drawing.ColorTranslator.FromOle(JUGYO(JJ).lngColor)
                Else
                    prnOBJ.ForeColor = System.Drawing.Color.Black
                End If
            Else
                prnOBJ.ForeColor = System.Drawing.Color.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The teacher colour goes into PBrush when gintTColorFlg is 1 and TT does not exceed
    ''' gintTeach; otherwise PBrush is black.
    ''' </summary>
    Public Sub prnTColorSet(ByRef prnOBJ As Object, ByRef TT As Integer)
        Try
            If gintTColorFlg = 1 Then
                If TT <= gintTeach Then
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Teach(TT).lngColor))
                Else
                    PBrush = System.Drawing.Brushes.Black
                End If
            Else
                PBrush = System.Drawing.Brushes.Black
            End If
        Catch ex As Exception
        End Try
    End Sub

    '----
    Public Sub prnJColorSet(ByRef prnOBJ As Object, ByRef CC As Integer, ByRef RR As Integer, ByRef LL As Integer, ByRef TT As Integer)

        '計算結果の印刷色

        Try
            ' gintJColorFlg chooses whose colour to use: 0 gives black, 1 class, 2 room, 3 lesson
            ' and 4 teacher. Any other value leaves PBrush unchanged. No index is bounds-checked
            ' here, so a failed lookup is swallowed and the previous brush stays in place.
            Select Case gintJColorFlg
                '// 授業配色なし
                Case 0
                    PBrush = System.Drawing.Brushes.Black
                Case 1
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Class_Renamed(CC).lngColor))
                Case 2
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Room(RR).lngColor))
                Case 3
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Lesson(LL).lngColor))
                Case 4
                    PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Teach(TT).lngColor))
            End Select
        Catch ex As Exception
        End Try
    End Sub

End Module
