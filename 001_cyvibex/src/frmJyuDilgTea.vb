''' <summary>
''' Shows one teacher's lessons in a grid, giving each lesson's hours or minutes and that value
''' divided by a fixed divisor. The teacher is chosen through the combo box, the previous/next
''' buttons or the mouse side buttons, and every route ends in cmbJyuDilg1_SelectedIndexChanged.
''' That handler calls subTeaNen for the matching strTname index, then clears and refills the grid
''' from TeacherLessons and gintTeajyuKMAX. The radio buttons set wkIntRadioB_Hun_or_Jisuu (0 for
''' hours, 1 for minutes), which the header text and value formatting read. That mode is loaded from
''' the registry when the form loads and saved back when it closes.
''' </summary>
Friend Class frmJyuDilgTea


    ''' <summary>
    ''' Number of names put into the combo during Load and the upper bound for navigation; it stays
    ''' 0 when no name qualifies.
    ''' </summary>
    Dim TcmbMAX As Short

    '***************************************************
    'ローカル定数・変数の宣言
    '***************************************************
    Private wkIntRadioB_Hun_or_Jisuu As Integer

    ''' <summary>
    ''' Restores the display mode: a missing key yields "0" and a non-numeric value falls back to 0,
    ''' so only 0 and parsed integers reach the field.
    ''' </summary>
    Private Sub GetRegPrivate()

        Dim ReadVar As String

        '読み込み
        ReadVar = GetSetting(gconstCyviBexRegName, "DiTeaN", "MinOrNot", "0")

        'レジストリの文字列を数値に変換
        If Not Integer.TryParse(ReadVar, wkIntRadioB_Hun_or_Jisuu) Then
            wkIntRadioB_Hun_or_Jisuu = 0
        End If

    End Sub 'GetRegPrivate

    ''' <summary>
    ''' Stores the current mode under the same section and key that GetRegPrivate reads.
    ''' </summary>
    Private Sub SaveRegPrivate()

        Dim SaveVar As String
        '保存
        SaveVar = wkIntRadioB_Hun_or_Jisuu.ToString
        SaveSetting(gconstCyviBexRegName, "DiTeaN", "MinOrNot", SaveVar)


    End Sub 'SaveRegPrivate


    Private Sub cmbJyuDilg1_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbJyuDilg1.SelectedIndexChanged

        Dim i, T As Short

        ' With no selection the index is forced to 0, which raises this event again and loads the
        ' teacher on that pass.
        If cmbJyuDilg1.SelectedIndex < 0 Then
            cmbJyuDilg1.SelectedIndex = 0
            Exit Sub
        End If
        ' indexJyuDilgCls1 holds the selection as a 1-based position.
        indexJyuDilgCls1 = cmbJyuDilg1.SelectedIndex + 1
        If indexJyuDilgCls1 > TcmbMAX Then
            cmbJyuDilg1.SelectedIndex = TcmbMAX - 1
            Exit Sub
        End If
        ' Combo positions differ from strTname indices because empty and parenthesised names are
        ' skipped in Load, so the teacher is found by text; the first match wins and T stays 0
        ' when none matches.
        For i = 1 To TeacherCount
            If strTname(i) = cmbJyuDilg1.Text Then
                T = i
                Exit For
            End If
        Next

        Call subTeaNen(T)

        ' Clearing first blanks cells in rows that grdJyuTeaDISP does not refill, such as the
        ' blank row it keeps when there are no lessons.
        Call grdJyuTeaCLR()
        Call grdJyuTeaDISP()

    End Sub

    Private Sub ComCal_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _ComCal_1.Click, _ComCal_0.Click

        ' Tag is read late-bound and converted to Short; 0 steps back and 1 steps forward.
        Dim Index As Short = eventSender.Tag

        Select Case Index
            Case 0
                If cmbJyuDilg1.SelectedIndex > 0 Then cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex - 1
            Case 1
                ' The bounds keep the index within 0 to TcmbMAX - 1, and each change raises
                ' SelectedIndexChanged to reload the grid.
                If cmbJyuDilg1.SelectedIndex < TcmbMAX - 1 Then cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex + 1

        End Select

    End Sub

    Private Sub comJyu1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _comJyu1_2.Click, _comJyu1_0.Click

        ' Tag 0 closes the form, which runs FormClosing and saves the mode; tag 2 opens the help
        ' page.
        Dim Index As Short = eventSender.Tag

        Select Case Index
            Case 0
                Me.Close()
            Case 2
                Call subHELPOpen(Me, "html/20075k8g.htm")

        End Select

    End Sub

    ''' <summary>
    ''' Mouse back (XButton1) and forward (XButton2) step through teachers with the same bounds as
    ''' the arrow buttons.
    ''' </summary>
    Private Sub moveFB(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.XButton1 Then
            If cmbJyuDilg1.SelectedIndex > 0 Then cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex - 1
        ElseIf e.Button = MouseButtons.XButton2 Then
            If cmbJyuDilg1.SelectedIndex < TcmbMAX - 1 Then cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex + 1
        End If
    End Sub

    Private Sub frmJyuDilgTea_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        Dim i, K As Short
        ' Each control directly on the form is passed to FandS.MouseUpComplete together with
        ' moveFB.
        For Each ctrl As Control In Me.Controls
            FandS.MouseUpComplete(ctrl, AddressOf moveFB)
        Next

        ' The mode must be known before the header text and radio buttons are set further down.
        GetRegPrivate()

        If Me.WindowState = FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            ' Sizes are divided by GSngSysFntHRatio so the layout follows the system font scale.
            Me.Width = 400 / GSngSysFntHRatio
            Me.Height = 334 / GSngSysFntHRatio
            Me.MinimumSize = New Drawing.Size(400 / GSngSysFntHRatio, 138 / GSngSysFntHRatio)
        End If

        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"

        subJikanSu()
        cmbJyuDilg1.Enabled = False
        cmbJyuDilg1.Items.Clear()
        If gintTMAX > 0 Then
            For i = 1 To TeacherCount
                If strTname(i) <> "" Then
                    ' Names beginning with a half-width or full-width "(" are left out of the
                    ' list.
                    If Strings.Left(strTname(i), 1) <> "(" And Strings.Left(strTname(i), 1) <> "（" Then
                        cmbJyuDilg1.Items.Add(strTname(i))
                        TcmbMAX = cmbJyuDilg1.Items.Count
                    End If
                End If
            Next
        End If
        cmbJyuDilg1.Enabled = True
        If cmbJyuDilg1.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which loads the first teacher.
            cmbJyuDilg1.SelectedIndex = 0
        Else
            ' With no teachers the lesson count is zeroed so the grid shows a header and one blank
            ' row.
            gintTeajyuKMAX = 0 : ReDim TeacherLessons(1)
            Call grdJyuTeaCLR()
            Call grdJyuTeaDISP()
        End If

        For i = 1 To 5
            grdJyuTea1.Columns(i).Width = (86 / GSngSysFntHRatio)
        Next

        ' Column 0 is hidden, and data lives in columns 1 to 5.
        grdJyuTea1.Columns.Item(0).Visible = False

        ' Header labels are written here as well because grdJyuTeaDISP writes them only when at
        ' least one lesson exists.
        For K = 1 To 5

            Select Case K
                Case 1
                    grdJyuTea1.Item(K, 0).Value = "(選択)科目名"
                    grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case 2
                    grdJyuTea1.Item(K, 0).Value = "クラス名"
                    grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case 3
                    If wkIntRadioB_Hun_or_Jisuu = 0 Then
                        grdJyuTea1.Item(K, 0).Value = "授業時数"
                        grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        grdJyuTea1.Item(K, 0).Value = "授業分間"
                        grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End If
                Case 4
                    grdJyuTea1.Columns(K).Width = (45 / GSngSysFntHRatio)

                    grdJyuTea1.Item(K, 0).Value = "÷"
                    grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                Case 5
                    grdJyuTea1.Item(K, 0).Value = "除算結果"
                    grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            End Select

        Next

        ' Setting Checked raises CheckedChanged when the state changes, which redraws the grid in
        ' the stored mode.
        If wkIntRadioB_Hun_or_Jisuu = 0 Then
            RadioB_Jisuu.Checked = True
        Else
            RadioB_Hunsuu.Checked = True
        End If

        grdJyuTea1.Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        grdJyuTea1.Rows(0).DefaultCellStyle.BackColor = SystemColors.Control

        ' Row 0 is the header: it is frozen and keeps control colours even when selected, so it
        ' reads as a caption rather than data.
        grdJyuTea1.Rows(0).Frozen = True

        grdJyuTea1.SelectionMode = DataGridViewSelectionMode.CellSelect

        grdJyuTea1.Rows(0).DefaultCellStyle.SelectionBackColor = SystemColors.Control

        grdJyuTea1.Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black

    End Sub

    Sub grdJyuTeaCLR()

        Dim Q As Short

        ' Row 0 is the header and is never blanked.
        If grdJyuTea1.RowCount > 1 Then
            For Q = 1 To grdJyuTea1.RowCount - 1
                grdJyuTea1.Item(1, Q).Value = ""
                grdJyuTea1.Item(2, Q).Value = ""
                grdJyuTea1.Item(3, Q).Value = ""
                grdJyuTea1.Item(4, Q).Value = ""
                grdJyuTea1.Item(5, Q).Value = ""
            Next
        End If

    End Sub

    Sub grdJyuTeaDISP()
        Dim i As Short, K As Short

        Dim wkdivide As Integer

        grdJyuTea1.RowTemplate.Height = (15 / GSngSysFntHRatio)

        ' In VB True is -1, so zero lessons give 0 + 1 + 1 = 2 rows (header plus one blank), while
        ' 3 lessons give 4 rows.
        grdJyuTea1.RowCount = gintTeajyuKMAX + 1 - (gintTeajyuKMAX = 0)
        grdJyuTea1.ColumnCount = 6 ' 教科名, クラス名, 授業時数, ÷, 除算結果

        K = 0
        If gintTeajyuKMAX > 0 Then
            For K = 1 To 5
                Select Case K
                    Case 1
                        grdJyuTea1.Item(K, 0).Value = "(選択)科目名"
                        grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case 2
                        grdJyuTea1.Item(K, 0).Value = "クラス名"
                        grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case 3
                        If wkIntRadioB_Hun_or_Jisuu = 0 Then
                            grdJyuTea1.Item(K, 0).Value = "授業時数"
                            grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Else
                            grdJyuTea1.Item(K, 0).Value = "授業分間"
                            grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        End If
                    Case 4
                        grdJyuTea1.Columns(K).Width = (45 / GSngSysFntHRatio)

                        grdJyuTea1.Item(K, 0).Value = "÷"
                        grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 5
                        grdJyuTea1.Item(K, 0).Value = "除算結果"
                        grdJyuTea1.Columns(K).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                End Select

            Next
            For i = 1 To gintTeajyuKMAX
                ' A positive intSnum shows strSname in column 1; otherwise strLname is shown.
                If TeacherLessons(i).intSnum > 0 Then
                    grdJyuTea1.Item(1, i).Value = Trim(TeacherLessons(i).strSname)
                Else
                    grdJyuTea1.Item(1, i).Value = Trim(TeacherLessons(i).strLname)
                End If
                grdJyuTea1.Item(2, i).Value = Trim(TeacherLessons(i).strCname)

                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    ' intTimes is held in tenths: 705 shows as "70.5".
                    grdJyuTea1.Item(3, i).Value = Strings.Right(Format(TeacherLessons(i).intTimes / 10, "#,##0.0"), 9)
                Else
                    grdJyuTea1.Item(3, i).Value = Format(TeacherLessons(i).intMinutes, "#,##0.0")
                End If

                Dim wktotalminute As Integer
                ' In minutes mode the divisor is the base lesson length times 35; with no base
                ' length set, 50 minutes gives 1750.
                If GTimeSpanKihonJugyoTime <> Nothing AndAlso GTimeSpanKihonJugyoTime.TotalMinutes > 0 Then
                    wktotalminute = GTimeSpanKihonJugyoTime.TotalMinutes * 35
                Else
                    wktotalminute = 50 * 35
                End If


                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    wkdivide = 35
                    grdJyuTea1.Item(4, i).Value = "35"
                Else
                    wkdivide = wktotalminute
                    grdJyuTea1.Item(4, i).Value = wktotalminute.ToString
                End If


                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    ' Hours: 705 / (35 * 10) = 2.014, shown as "2.0". Minutes: 3500 / 1750 = 2,
                    ' shown as "2".
                    grdJyuTea1.Item(5, i).Value = Strings.Right(Format(TeacherLessons(i).intTimes / (wkdivide * 10), "#,##0.0"), 8)
                Else
                    grdJyuTea1.Item(5, i).Value = Format(TeacherLessons(i).intMinutes / wkdivide, "#,##0.####")
                End If

            Next i
        End If

        ' Element 0 of TeacherLessons feeds the summary label, and the unit label follows the
        ' mode.
        If wkIntRadioB_Hun_or_Jisuu = 0 Then
            grd1lblTea.Text = Strings.Right(Format(TeacherLessons(0).intTimes / 10, "#,##0.0"), 7)
            LabelJissekiTime.Text = "時間"
        Else
            grd1lblTea.Text = Format(TeacherLessons(0).intMinutes, "#,##0.0")
            LabelJissekiTime.Text = "分間"
        End If

    End Sub

    Private Sub RadioB_CheckedChanged(sender As Object, e As EventArgs) Handles _
        RadioB_Hunsuu.CheckedChanged, _
        RadioB_Jisuu.CheckedChanged

        '選択
        If sender.Checked = True Then
            Select Case sender.Name
                Case "RadioB_Hunsuu"
                    wkIntRadioB_Hun_or_Jisuu = 1
                Case "RadioB_Jisuu"
                    wkIntRadioB_Hun_or_Jisuu = 0
            End Select

            grdJyuTeaDISP()
        End If

    End Sub

    Private Sub frmJyuDilgTea_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Saving on close makes the chosen mode the default the next time the form opens.
        SaveRegPrivate()

    End Sub




End Class
