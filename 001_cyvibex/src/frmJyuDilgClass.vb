''' <summary>
''' Shows, for one chosen class, each lesson's hours or minutes in a grid and divides them by an
''' adjustable divisor. Picking a class in the combo, whether directly, with the arrow buttons or
''' with the mouse back/forward buttons, loads that class through subClsNen. grdJyuClsCLR then
''' blanks the grid and grdJyuClsDISP refills it from ClassLessons. A time/minutes mode in
''' wkIntRadioB_Hun_or_Jisuu is read from the registry on Load, switched by the radio buttons and
''' saved on close. Double-clicking a divisor cell overlays NumericUD_DivideBy, whose Leave handler
''' writes the value back and recomputes that row's quotient.
''' </summary>
Friend Class frmJyuDilgClass
    Inherits System.Windows.Forms.Form

    Private Sub GetRegPrivate()
        Dim sWk As String
        Dim wk As Integer
        sWk = GetSetting(gconstCyviBexRegName, "DiClsN", "MinOrNot", "0")
        ' A missing or non-numeric setting falls back to 0, the hours mode; any other stored
        ' number reaches the non-zero (minutes) branches unchanged.
        If Integer.TryParse(sWk, wk) = False Then
            wk = 0
        End If
        wkIntRadioB_Hun_or_Jisuu = wk
    End Sub
    Private Sub SaveRegPrivate()
        ' Called only from FormClosing, so a mode switched during the session is remembered for
        ' the next time the form opens.
        SaveSetting(gconstCyviBexRegName, "DiClsN", "MinOrNot", wkIntRadioB_Hun_or_Jisuu.ToString)
    End Sub

    Private Sub cmbJyuDilg1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbJyuDilg1.SelectedIndexChanged
        ' Setting SelectedIndex here raises this handler again with index 0, and that second call
        ' does the loading, so this call just exits.
        If cmbJyuDilg1.SelectedIndex < 0 Then cmbJyuDilg1.SelectedIndex = 0 : Exit Sub
        ' Class numbers are 1-based while combo indexes are 0-based: combo item 0 is class 1,
        ' matching the strCname(1..ClassCount) fill in Load.
        indexJyuDilgCls1 = cmbJyuDilg1.SelectedIndex + 1
        If indexJyuDilgCls1 > ClassCount Then
            cmbJyuDilg1.SelectedIndex = (ClassCount - 1)
            Exit Sub
        End If
        ' Order matters: subClsNen must refill ClassLessons for the new class before the grid is
        ' cleared and redrawn from it.
        Call subClsNen(indexJyuDilgCls1)
        grdJyuClsCLR()
        grdJyuClsDISP()
    End Sub

    Private Sub ComCal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCal_1.Click, _ComCal_0.Click
        ' The button's Tag picks the direction; changing SelectedIndex raises
        ' cmbJyuDilg1_SelectedIndexChanged, which does the actual reload, and both ends of the
        ' list are guarded so no out-of-range index is set.
        Dim Index As Short = eventSender.Tag
        Select Case Index
            Case 0  '▲クリック処理
                If cmbJyuDilg1.SelectedIndex <= 0 Then Exit Sub
                cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex - 1
            Case 1  '▼クリック処理
                If cmbJyuDilg1.SelectedIndex >= (ClassCount - 1) Then Exit Sub
                cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex + 1
        End Select
    End Sub

    Private Sub comJyu1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comJyu1_2.Click, _comJyu1_0.Click
        Dim Index As Short = eventSender.Tag
        Select Case Index
            Case 0  '終了
                Me.Close()
            Case 2  'ヘルプ
                Call subHELPOpen(Me, "html/20075k8g.htm")
        End Select
    End Sub

    ''' <summary>
    ''' Registered in Load for each control in Me.Controls, so the mouse back/forward buttons step
    ''' through classes like the ▲/▼ buttons, stopping at the first and last class.
    ''' </summary>
    Private Sub moveFB(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.XButton1 Then 'マウスのバック（XButton1)
            If cmbJyuDilg1.SelectedIndex <= 0 Then Exit Sub
            cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex - 1
        ElseIf e.Button = MouseButtons.XButton2 Then 'マウスのフォワード
            If cmbJyuDilg1.SelectedIndex >= (ClassCount - 1) Then Exit Sub
            cmbJyuDilg1.SelectedIndex = cmbJyuDilg1.SelectedIndex + 1
        End If
    End Sub

    Private Sub frmJyuDilgClass_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Bytindex, index2 As Short
        ' The mode must be loaded before the header captions and radio buttons below are set from
        ' it.
        GetRegPrivate()
        For Each con As Control In Me.Controls   'このフォーム上の全てのコントロールに対して
            FandS.MouseUpComplete(con, AddressOf Me.moveFB)
        Next

        SetMousePtr(gintMOUSE_HOURGLASS)
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Me.CenterToParent()
            ' Sizes are divided by the system font ratio; with GSngSysFntHRatio = 1.25 the width
            ' becomes 420 / 1.25 = 336.
            Me.Width = 420 / GSngSysFntHRatio
            Me.Height = 353.6 / GSngSysFntHRatio
            Me.MinimumSize = New System.Drawing.Size(400 / GSngSysFntHRatio, 138 / GSngSysFntHRatio)
        End If
        Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"
        Call subJikanSu()
        cmbJyuDilg1.Enabled = False
        cmbJyuDilg1.Items.Clear()
        If ClassCount > 0 Then
            For Bytindex = 1 To ClassCount
                cmbJyuDilg1.Items.Add(strCname(Bytindex))
            Next Bytindex
        End If
        cmbJyuDilg1.Enabled = True
        ' Selecting index 0 raises SelectedIndexChanged, which loads class 1 and fills the grid
        ' while Load is still running.
        If ClassCount > 0 Then cmbJyuDilg1.SelectedIndex = 0

        grdJyuCls1.ColumnCount = 6
        grdJyuCls1.RowTemplate.Height = 15 / GSngSysFntHRatio
        ' Column 0 is hidden; the visible columns 1 to 5 hold name, teacher, time or minutes,
        ' divisor and quotient.
        grdJyuCls1.Columns(0).Visible = False
        For index2 = 1 To 5
            Select Case index2
                Case 1
                    grdJyuCls1.Item(index2, 0).Value = "(選択)科目名"
                    grdJyuCls1.Columns(index2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case 2
                    grdJyuCls1.Item(index2, 0).Value = "先生名"
                    grdJyuCls1.Columns(index2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case 3
                    If wkIntRadioB_Hun_or_Jisuu = 0 Then
                        grdJyuCls1.Item(index2, 0).Value = "授業時数"
                        grdJyuCls1.Columns(index2).Width = 70 / GSngSysFntHRatio
                        grdJyuCls1.Columns(index2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        grdJyuCls1.Item(index2, 0).Value = "授業分間"
                        grdJyuCls1.Columns(index2).Width = 70 / GSngSysFntHRatio
                        grdJyuCls1.Columns(index2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End If
                Case 4
                    grdJyuCls1.Item(index2, 0).Value = "÷"
                    grdJyuCls1.Columns(index2).Width = 45 / GSngSysFntHRatio
                    grdJyuCls1.Columns(index2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case 5
                    grdJyuCls1.Item(index2, 0).Value = "除算結果"
                    grdJyuCls1.Columns(index2).Width = 60 / GSngSysFntHRatio
                    grdJyuCls1.Columns(index2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End Select
        Next

        '最初の行
        grdJyuCls1.Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdJyuCls1.Rows(0).DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
        grdJyuCls1.Rows(0).Frozen = True
        grdJyuCls1.SelectionMode = DataGridViewSelectionMode.CellSelect
        grdJyuCls1.Rows(0).DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Control
        grdJyuCls1.Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black

        ' Checking a radio button here raises RadioB_CheckedChanged, which stores the same mode;
        ' because Sfin is still False it does not redraw the grid again.
        If wkIntRadioB_Hun_or_Jisuu = 0 Then
            RadioB_Jisuu.Checked = True
        Else
            RadioB_Hunsuu.Checked = True
        End If

        SetMousePtr(gintMOUSE_DEFAULT)
        ' From here on, a radio button change redraws the grid immediately.
        Sfin = True
    End Sub

    Public Sub grdJyuClsCLR()
        Dim Bytindex As Short
        ' Only data rows 1 onward are blanked; the header row 0 is kept.
        If grdJyuCls1.RowCount > 1 Then
            For Bytindex = 1 To grdJyuCls1.RowCount - 1
                grdJyuCls1.Item(1, Bytindex).Value = "" : grdJyuCls1.Item(2, Bytindex).Value = ""
                grdJyuCls1.Item(3, Bytindex).Value = "" : grdJyuCls1.Item(4, Bytindex).Value = ""
                grdJyuCls1.Item(5, Bytindex).Value = ""
            Next Bytindex
        End If
    End Sub

    'ｸﾗｽ計の設定
    Public Sub grdJyuClsDISP()
        Dim Bytindex As Short
        Dim by_Insuu As Integer
        Dim iDivideBy As Integer
        grdJyuCls1.RowTemplate.Height = 15 / GSngSysFntHRatio
        grdJyuCls1.ColumnCount = 6
        ' VB converts True to -1, so with ClassLessonMax = 0 the count is 0 + 1 - (-1) = 2 rows,
        ' and with 5 lessons it is 5 + 1 - 0 = 6 (header plus one row per lesson).
        grdJyuCls1.RowCount = ClassLessonMax + 1 - CShort(ClassLessonMax = 0)
        If ClassLessonMax > 0 Then
            For Bytindex = 1 To 5
                Select Case Bytindex
                    Case 1
                        grdJyuCls1.Item(Bytindex, 0).Value = "(選択)科目名"
                        grdJyuCls1.Columns(Bytindex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case 2
                        grdJyuCls1.Item(Bytindex, 0).Value = "先生名"
                        grdJyuCls1.Columns(Bytindex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case 3
                        If wkIntRadioB_Hun_or_Jisuu = 0 Then
                            grdJyuCls1.Item(Bytindex, 0).Value = "授業時数"
                            grdJyuCls1.Columns(Bytindex).Width = 70 / GSngSysFntHRatio
                            grdJyuCls1.Columns(Bytindex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Else
                            grdJyuCls1.Item(Bytindex, 0).Value = "授業分間"
                            grdJyuCls1.Columns(Bytindex).Width = 70 / GSngSysFntHRatio
                            grdJyuCls1.Columns(Bytindex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        End If
                    Case 4
                        grdJyuCls1.Item(Bytindex, 0).Value = "÷"
                        grdJyuCls1.Columns(Bytindex).Width = 45 / GSngSysFntHRatio
                        grdJyuCls1.Columns(Bytindex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case 5
                        grdJyuCls1.Item(Bytindex, 0).Value = "除算結果"
                        grdJyuCls1.Columns(Bytindex).Width = 60 / GSngSysFntHRatio
                        grdJyuCls1.Columns(Bytindex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End Select
            Next Bytindex
            For Bytindex = 1 To ClassLessonMax
                ' A lesson with a positive intSnum shows strSname, otherwise strLname; the
                ' character fields are turned into strings and trimmed.
                If ClassLessons(Bytindex).intSnum > 0 Then
                    grdJyuCls1.Item(1, Bytindex).Value = Trim(New String(ClassLessons(Bytindex).strSname))
                Else
                    grdJyuCls1.Item(1, Bytindex).Value = Trim(New String(ClassLessons(Bytindex).strLname))
                End If
                grdJyuCls1.Item(2, Bytindex).Value = Trim(New String(ClassLessons(Bytindex).strTname))
                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    ' intTimes is kept in tenths: 1234 shows as "123.4", cut to the rightmost 8
                    ' characters.
                    grdJyuCls1.Item(3, Bytindex).Value = Strings.Right(Format$(ClassLessons(Bytindex).intTimes / 10, "#,##0.0"), 8)
                Else
                    grdJyuCls1.Item(3, Bytindex).Value = Format$(ClassLessons(Bytindex).intMinutes, "#,###")
                End If

                ' With no positive base lesson length the minutes divisor is 1750 (50 × 35); a
                ' 45-minute base gives 45 × 35 = 1575.
                If GTimeSpanKihonJugyoTime = Nothing OrElse GTimeSpanKihonJugyoTime.TotalMinutes <= 0 Then
                    iDivideBy = 1750 '50分授業
                Else
                    iDivideBy = CInt(GTimeSpanKihonJugyoTime.TotalMinutes * 35)
                End If
                If grdJyuCls1.Item(4, Bytindex).Value = "" Then
                    If wkIntRadioB_Hun_or_Jisuu = 0 Then
                        grdJyuCls1.Item(4, Bytindex).Value = "35"
                    Else
                        grdJyuCls1.Item(4, Bytindex).Value = iDivideBy.ToString
                    End If
                End If

                ' The divisor cell is reset to the mode's default on every redraw, so a value
                ' entered through the spinner lasts only until the next class change or mode
                ' switch.
                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    by_Insuu = 35
                    grdJyuCls1.Item(4, Bytindex).Value = "35"
                Else
                    by_Insuu = iDivideBy
                    grdJyuCls1.Item(4, Bytindex).Value = iDivideBy.ToString
                End If
                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    ' In hours mode the quotient is intTimes / (35 × 10): 1234 / 350 ≈ 3.53, shown
                    ' as "3.5".
                    grdJyuCls1.Item(5, Bytindex).Value = Strings.Right(Format$(ClassLessons(Bytindex).intTimes / (by_Insuu * 10), "#,##0.0"), 8)
                Else
                    grdJyuCls1.Item(5, Bytindex).Value = Format$(ClassLessons(Bytindex).intMinutes / by_Insuu, "#,##0.####")
                End If
            Next Bytindex
        End If
        If wkIntRadioB_Hun_or_Jisuu = 0 Then
            ' ClassLessons(0) holds the class total, shown in the same units as the grid; the
            ' leading spaces right-align it within 7 characters.
            grd1lblCls.Text = Strings.Right("      " & Format$(ClassLessons(0).intTimes / 10, "#,##0.0"), 7)
            LabelJissekiTime.Text = "時間"
        Else
            grd1lblCls.Text = Format$(ClassLessons(0).intMinutes, "#,##0.####")
            LabelJissekiTime.Text = "分間"
        End If
    End Sub

    ''' <summary>
    ''' Set by the double-click handler and read by the spinner's Leave handler to know which row
    ''' the edited divisor belongs to.
    ''' </summary>
    Dim currentCell As DataGridViewCell
    Private Sub grdJyuCls1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdJyuCls1.CellMouseDoubleClick
        Dim iValue As Integer
        Dim rtCell As Rectangle

        ' Only data rows of the divisor column (4) can be edited.
        If e.RowIndex > 0 AndAlso e.ColumnIndex = 4 Then
            If NumericUD_DivideBy.Visible = True Then
                ' If the spinner is still open on another cell, that edit is committed first,
                ' before currentCell is moved to the new cell.
                NumericUD_DivideBy_Leave(NumericUD_DivideBy, New System.EventArgs)
            End If
            currentCell = grdJyuCls1(e.ColumnIndex, e.RowIndex)
            If currentCell.Value IsNot Nothing Then
                Dim sWk As String = CStr(currentCell.Value)
                If Integer.TryParse(sWk, iValue) Then
                    ' A cell value that is not an integer within the spinner's range is ignored,
                    ' and the spinner keeps its previous value.
                    If NumericUD_DivideBy.Minimum <= iValue AndAlso iValue <= NumericUD_DivideBy.Maximum Then
                        NumericUD_DivideBy.Value = CDec(iValue)
                    End If
                End If
            End If
            ' The spinner is placed exactly over the cell's on-screen rectangle and focused, so
            ' leaving it triggers the write-back.
            rtCell = grdJyuCls1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            NumericUD_DivideBy.Height = rtCell.Height
            NumericUD_DivideBy.Width = rtCell.Width
            NumericUD_DivideBy.Location = rtCell.Location
            NumericUD_DivideBy.Visible = True
            NumericUD_DivideBy.Focus()
        End If
    End Sub

    Private Sub NumericUD_DivideBy_Leave(sender As Object, e As EventArgs) Handles NumericUD_DivideBy.Leave
        NumericUD_DivideBy.Visible = False
        ' A zero divisor is never written, which also prevents division by zero in the
        ' recomputation below.
        If currentCell.RowIndex > 0 AndAlso NumericUD_DivideBy.Value > 0 Then
            currentCell.Value = NumericUD_DivideBy.Value.ToString
            If grdJyuCls1(3, currentCell.RowIndex).Value IsNot Nothing AndAlso grdJyuCls1(3, currentCell.RowIndex).Value <> "" Then
                Dim dbl As Double
                Dim sWk As String = CStr(grdJyuCls1(3, currentCell.RowIndex).Value)
                ' Thousands separators are stripped before parsing, so "1,575" becomes 1575; in
                ' hours mode column 3 already holds hours, e.g. 123.4 / 35 shows "3.5".
                If Double.TryParse(sWk.Replace(",", ""), dbl) Then
                    If wkIntRadioB_Hun_or_Jisuu = 0 Then
                        grdJyuCls1(5, currentCell.RowIndex).Value = Format(dbl / Convert.ToDouble(NumericUD_DivideBy.Value), "#,##0.#")
                    Else
                        grdJyuCls1(5, currentCell.RowIndex).Value = Format(dbl / Convert.ToDouble(NumericUD_DivideBy.Value), "#,##0.####")
                    End If
                End If
            End If
        End If
    End Sub

    Private wkIntRadioB_Hun_or_Jisuu As Integer
    ''' <summary>
    ''' Both buttons share this handler; the one being unchecked also raises it, but only the newly
    ''' checked sender changes the mode.
    ''' </summary>
    Private Sub RadioB_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_Hunsuu.CheckedChanged, RadioB_Jisuu.CheckedChanged

        If sender.Checked = True Then
            Select Case sender.Name
                Case "RadioB_Hunsuu"
                    wkIntRadioB_Hun_or_Jisuu = 1
                Case "RadioB_Jisuu"
                    wkIntRadioB_Hun_or_Jisuu = 0
            End Select
            ' Sfin is False until Load finishes, so redraws happen only for changes the user makes
            ' afterward.
            If Sfin Then grdJyuClsDISP()
        End If
    End Sub

    ''' <summary>
    ''' Set True at the end of Load and never reset.
    ''' </summary>
    Dim Sfin As Boolean = False
    Private Sub frmJyuDilgClass_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveRegPrivate()
    End Sub
End Class
