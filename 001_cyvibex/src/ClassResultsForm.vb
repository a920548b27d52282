''' <summary>
''' Shows a grid of lesson amounts for each class and subject over the calculation period, with a
''' totals column, and colours each subject cell by comparing it with that subject's average across
''' classes. Load sizes the form, restores the hours-or-minutes display choice from saved settings,
''' builds the header row and class column, and ends by calling ClassResultsForm_Paint. That method
''' clears and refills the value cells and recolours them. The radio buttons and the Hensa check box
''' repaint through the same method, but only once SFin shows Load has finished. The display choice
''' is kept in wkIntRadioB_Hun_or_Jisuu and saved again when the form closes.
''' </summary>
Friend Class ClassResultsForm
    ''' <summary>
    ''' Stays False until Load has filled the grid, so control events raised during setup do not
    ''' trigger a repaint.
    ''' </summary>
    Private SFin As Boolean = False
    ''' <summary>
    ''' 0 selects the hour display (intTimes / 10, right-aligned in 7 characters). Any other value
    ''' selects the minute display (intMinutes).
    ''' </summary>
    Private wkIntRadioB_Hun_or_Jisuu As Integer
    Private Sub GetRegPrivate()
        Dim wkstr As String
        Dim ptmp As Integer
        wkstr = GetSetting(gconstCyviBexRegName, "DiClsNA", "MinOrNot", "0")

        ' A stored value that is not an integer falls back to 0, the hour display.
        If Integer.TryParse(wkstr, ptmp) = False Then
            ptmp = 0
        End If
        wkIntRadioB_Hun_or_Jisuu = ptmp
    End Sub
    Private Sub SaveRegPrivate()
        SaveSetting(gconstCyviBexRegName, "DiClsNA", "MinOrNot", CStr(wkIntRadioB_Hun_or_Jisuu))
    End Sub
    Private Sub ExitOrHelpButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitButton.Click, HelpButton.Click
        ' Only Tag 0 (close) and Tag 2 (help page) do anything. A button with any other tag is
        ' ignored.
        Select Case CShort(eventSender.Tag)
            Case 0 '終了ボタン
                Me.Close()
            Case 2 'ヘルプボタン/目次(flg = 0)
                Call subHELPOpen(Me, "html/20075k8g.htm")
        End Select
    End Sub
    Private Sub ClassResultsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim intX As Short
        Dim intY As Short
        Dim hh As Short
        Dim cc As Short
        Dim intZ As Short
        Dim cw As Short
        Dim jz As Short

        'Mouse Point = hourglass
        Call SetMousePtr(gintMOUSE_HOURGLASS)

        '初期設定
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            ' Sizes are divided by the font ratio, so with a ratio of 1.25 the width becomes 800 /
            ' 1.25 = 640.
            Me.Width = 800 / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
            Me.MinimumSize = New System.Drawing.Size(400 / GSngSysFntHRatio, 138 / GSngSysFntHRatio)
        End If

        Call GetRegPrivate()
        ' Any non-zero stored value checks RadioB_Hunsuu. Its CheckedChanged handler then sets the
        ' field to 1, so a stored 5 becomes 1 and is saved as 1 on close.
        If wkIntRadioB_Hun_or_Jisuu = 0 Then
            RadioB_Jisuu.Checked = True
        Else
            RadioB_Hunsuu.Checked = True
        End If
        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"
        Call subJikanSu()

        '表示サイズ
        ClassGrid.RowTemplate.Height = 15 / GSngSysFntHRatio

        '列数、行数
        ClassGrid.ColumnCount = LessonColumnMax + 2
        ' Column 0 holds class names, column 1 the totals and column n + 1 lesson n. Row 0 holds
        ' headings and row c holds class c.
        ClassGrid.RowCount = ClassCount + 1

        'クラス列
        ClassGrid.Columns(0).Frozen = True
        ClassGrid.Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ClassGrid.Rows(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        ClassGrid.Rows(0).Frozen = True
        ClassGrid.Rows(0).Height = 2 * ClassGrid.RowTemplate.Height ' an elective's heading, with its subjects, takes two lines

        'カレントセルの色指定
        ClassGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
        ClassGrid.Rows(0).DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Control
        ClassGrid.Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black

        'クラス名
        If ClassCount > 0 Then
            'クラス列
            ClassGrid.Columns(0).Width = 53 / GSngSysFntHRatio
            ClassGrid(0, 0).Value = "クラス"
            For intX = 1 To ClassCount
                ClassGrid(0, intX).Value = strCname(intX)
            Next
        End If
        '教科名
        If LessonColumnMax > 0 Then
            '合計
            ClassGrid.Columns(1).Width = 40 / GSngSysFntHRatio
            ClassGrid(1, 0).Value = "合計"
            For intY = 1 To LessonColumnMax
                ClassGrid.Columns(intY + 1).Width = 45 / GSngSysFntHRatio
                ClassGrid(intY + 1, 0).Value = strLname(intY)
            Next
        End If
        'クラス別科目別
        For cc = 1 To ClassCount
            ' ClassLessons is read right after this call for class cc, so the call must come
            ' first.
            Call subClsNen(cc)
            '教科の時間数がある場合
            If ClassLessonMax > 0 Then
                For intZ = 1 To ClassLessonMax
                    ' Several entries can share one intLnum, and their values add into the same
                    ' cell: intTimes 35 and 20 give 3.5, then 5.5.
                    If ClassLessons(intZ).intTimes > 0 And ClassLessons(intZ).intLnum > 0 Then
                        ClassGrid.Columns(1 + ClassLessons(intZ).intLnum).Width = 45 / GSngSysFntHRatio

                        If wkIntRadioB_Hun_or_Jisuu = 0 Then
                            If ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "" Then ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "0"
                            ' Padding with six spaces and keeping the right 7 characters
                            ' right-aligns the number, so 5.5 becomes "    5.5". The padded text
                            ' still converts back to a number on the next addition.
                            ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = Strings.Right("      " & Format((ClassLessons(intZ).intTimes / 10) + CDbl(ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value), "#,##0.0"), 7)
                        Else
                            If ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "" Then ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "0"
                            ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = Format((ClassLessons(intZ).intTimes / 10) + CDbl(ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value), "#,##0.0")
                        End If

                    End If
                    If ClassLessons(intZ).intSnum > 0 Then
                        Continue For
                    End If
                Next intZ
            End If
            '合計部教科数計
            ClassGrid(1, cc).Value = Strings.Right("      " & Format(ClassLessons(0).intTimes / 10, "#,##0.0"), 7)
        Next cc

        '集計
        For cw = 1 To LessonColumnMax
            ' These totals are reset for each subject column, so each column gets its own average.
            ClassLessonSum = 0
            ClassLessonCount = 0
            ClassLessonPer = 0
            For jz = 1 To ClassCount
                If ClassGrid(1 + cw, jz).Value <> "" Then
                    hh = ClassGrid(1 + cw, jz).Value
                    ' Only positive cells count, so empty cells and zeros do not pull the average
                    ' down.
                    If hh > 0 Then
                        ClassLessonSum = ClassLessonSum + hh
                        ClassLessonCount = ClassLessonCount + 1
                    End If
                End If
            Next jz
            If ClassLessonCount > 0 Then
                ClassLessonPer = ClassLessonSum / ClassLessonCount

                For jz = 1 To ClassCount
                    If ClassGrid(1 + cw, jz).Value <> "" Then
                        hh = ClassGrid(1 + cw, jz).Value
                        If hh > ClassLessonPer Then
                            'Light blue
                            ClassGrid(1 + cw, jz).Style.BackColor = ColorTranslator.FromOle(&HFFCCCC)
                        ElseIf hh = ClassLessonPer Then
                        Else
                            'Light red
                            ClassGrid(1 + cw, jz).Style.BackColor = ColorTranslator.FromOle(&HCCCCFF)
                        End If
                    End If
                Next jz
            End If
        Next cw

        ' OnResize raises the Resize event once so that the layout follows the size set above.
        OnResize(eventArgs)

        '終了
        Call SetMousePtr(gintMOUSE_DEFAULT)

        ' Paint clears and recomputes every lesson cell and recolours every filled one, so the
        ' display mode loaded from settings takes effect. SFin is set only afterwards.
        Call ClassResultsForm_Paint()
        SFin = True

    End Sub
    Private Sub ClassResultsForm_Paint()
        Dim intX As Short
        Dim intY As Short
        Dim hh As Single
        Dim cc As Short
        Dim intZ As Short
        Dim cw As Short
        Dim jz As Short

        ' The title shows "（偏差）" when the cells show the difference from the column average
        ' instead of the raw amounts.
        If Hensa.CheckState = CheckState.Checked Then
            Text = "クラスの授業実績一覧　（偏差）"
        Else
            Text = "クラスの授業実績一覧"
        End If

        'クラス名 class name
        If ClassCount > 0 Then
            'クラス列 class row
            ClassGrid.Columns(0).Width = 53 / GSngSysFntHRatio
            ClassGrid(0, 0).Value = "クラス"
            For intX = 1 To ClassCount
                ClassGrid(0, intX).Value = strCname(intX)
            Next
        End If
        '教科名 学校時数教科名 School hours subject name
        If LessonColumnMax > 0 Then
            '合計 total Total
            ClassGrid.Columns(1).Width = 40 / GSngSysFntHRatio
            ClassGrid(1, 0).Value = "合計"
            For intY = 1 To LessonColumnMax
                ClassGrid.Columns(intY + 1).Width = 45 / GSngSysFntHRatio
                ClassGrid(intY + 1, 0).Value = strLname(intY)
            Next
        End If
        'クラス別科目別 Class-specific Subjects by
        For cc = 1 To ClassCount
            Call subClsNen(cc)
            For intY = 1 To LessonColumnMax
                ' Clearing is needed because values below are added to what the cell holds.
                ' Without it, every repaint would double the amounts.
                ClassGrid(intY + 1, cc).Value = ""
            Next
            '教科の時間数がある場合 If the number of hours Subject
            If ClassLessonMax > 0 Then
                For intZ = 1 To ClassLessonMax
                    If ClassLessons(intZ).intTimes > 0 And ClassLessons(intZ).intLnum > 0 Then
                        If wkIntRadioB_Hun_or_Jisuu = 0 Then
                            ClassGrid.Columns(1 + ClassLessons(intZ).intLnum).Width = 45 / GSngSysFntHRatio
                            If ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "" Then ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "0"
                            ' Here each lesson's value is added to what the cell already holds.
                            ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = Strings.Right("      " & Format((ClassLessons(intZ).intTimes / 10) + CDbl(ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value), "#,##0.0"), 7)
                        Else
                            ClassGrid.Columns(1 + ClassLessons(intZ).intLnum).Width = 45 / GSngSysFntHRatio
                            If ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "" Then ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = "0"
                            ' The minute display adds intMinutes without padding, so these cells
                            ' are not right-aligned.
                            ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value = Format(ClassLessons(intZ).intMinutes + CDbl(ClassGrid(1 + ClassLessons(intZ).intLnum, cc).Value), "#,##0.0")
                        End If
                    End If
                    If ClassLessons(intZ).intSnum > 0 Then
                        Continue For
                    End If
                Next intZ
            End If
            '合計部教科数計
            If wkIntRadioB_Hun_or_Jisuu = 0 Then
                ' The total column follows the same display choice as the subject cells.
                ClassGrid(1, cc).Value = Strings.Right("      " & Format(ClassLessons(0).intTimes / 10, "#,##0.0"), 7)
            Else
                ClassGrid(1, cc).Value = Format(ClassLessons(0).intMinutes, "#,##0.0")
            End If
        Next cc

        '集計
        For cw = 1 To LessonColumnMax
            ClassLessonSum = 0
            ClassLessonCount = 0
            ClassLessonPer = 0
            For jz = 1 To ClassCount
                If ClassGrid(1 + cw, jz).Value <> "" Then
                    ' Here hh is Single, so fractional values such as 5.5 keep their fraction when
                    ' compared with the average.
                    hh = ClassGrid(1 + cw, jz).Value
                    If hh > 0 Then
                        ClassLessonSum = ClassLessonSum + hh
                        ClassLessonCount = ClassLessonCount + 1
                    End If
                End If
            Next jz
            If ClassLessonCount > 0 Then
                ClassLessonPer = ClassLessonSum / ClassLessonCount

                For jz = 1 To ClassCount
                    If ClassGrid(1 + cw, jz).Value <> "" Then
                        hh = ClassGrid(1 + cw, jz).Value
                        ' hh keeps the raw value read above, so the colour still reflects the raw
                        ' value against the average. For example, with 5.5 and 3.5 the average is
                        ' 4.5: the cells become "1.0" (light blue) and "-1.0" (light red).
                        If Hensa.CheckState = CheckState.Checked Then
                            ClassGrid(1 + cw, jz).Value = Format(CSng(ClassGrid(1 + cw, jz).Value) - ClassLessonPer, "#,##0.0")
                        End If
                        If hh > ClassLessonPer Then
                            'Light blue
                            ClassGrid(1 + cw, jz).Style.BackColor = ColorTranslator.FromOle(&HFFCCCC)
                        ElseIf hh = ClassLessonPer Then
                            ' Setting white resets a cell that an earlier repaint may have
                            ' coloured.
                            ClassGrid(1 + cw, jz).Style.BackColor = Color.White
                        Else
                            'Light red
                            ClassGrid(1 + cw, jz).Style.BackColor = ColorTranslator.FromOle(&HCCCCFF)
                        End If
                    End If
                Next jz
            End If
        Next cw
    End Sub

    Private Sub RadioB_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioB_Hunsuu.CheckedChanged,
        RadioB_Jisuu.CheckedChanged
        'ラジオボタンが選択されたとき
        If sender.Checked = True Then
            Select Case sender.Name
                Case ("RadioB_Hunsuu")
                    wkIntRadioB_Hun_or_Jisuu = 1
                Case ("RadioB_Jisuu")
                    wkIntRadioB_Hun_or_Jisuu = 0
            End Select
            ' During Load, setting Checked raises this event before the grid is built, so the
            ' repaint waits until SFin is True.
            If SFin = False Then Exit Sub
            Call ClassResultsForm_Paint()
        End If
    End Sub

    Private Sub Hensa_CheckStateChanged(sender As Object, e As EventArgs) Handles Hensa.CheckStateChanged
        ' The same guard applies here: a repaint happens only after Load has finished.
        If SFin = False Then Exit Sub
        Call ClassResultsForm_Paint()
    End Sub

    Private Sub ClassResultsForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saving on close means the next opening starts in the last chosen display mode.
        Call SaveRegPrivate()
    End Sub
End Class
