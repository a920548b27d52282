' Shows a grid of lesson amounts per teacher and class for the calculation period. It has a header
' row, then one row per teacher; column 0 holds names, column 1 a total, then one column per
' class. Load reads the saved display mode, sizes the form and grid from TeacherCount and
' ClassCount, then fills the grid through DiTeaNA_PAINT. The radio buttons switch between intTimes
' divided by ten and intMinutes, and each switch repaints. The mode lives in
' wkIntRadioB_Hun_or_Jisuu, which every method here shares, and it is written back to the settings
' store when the form closes.
Option Strict Off
Option Explicit On
Friend Class frmJyuDilgTeaA

	Private TcmbMAX As Short
	''' <summary>
	''' Display mode: 0 shows intTimes divided by ten, and any other value shows intMinutes, both in
	''' Load's radio choice and in painting.
	''' </summary>
	Private wkIntRadioB_Hun_or_Jisuu As Integer

    Private Sub GetRegPrivate()
        ' A missing key yields "0", and text that does not parse also falls back to 0, so the form
        ' starts in the intTimes mode.
        Dim res As String = GetSetting(gconstCyviBexRegName, "DiClsNA", "MinOrNot", "0")
        If Not Integer.TryParse(res, wkIntRadioB_Hun_or_Jisuu) Then
            wkIntRadioB_Hun_or_Jisuu = 0
        End If
    End Sub

    Private Sub SaveRegPrivate()
        ' Stored as text so that GetRegPrivate can parse it back the next time the form opens.
        SaveSetting(gconstCyviBexRegName, "DiClsNA", "MinOrNot", wkIntRadioB_Hun_or_Jisuu.ToString())
    End Sub


    Private Sub comJyu1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comJyu1_0.Click, _comJyu1_2.Click
		' Tag chooses the action: 0 closes the form, which raises FormClosing and saves the mode;
		' 2 opens help; other tags do nothing.
		Select Case CShort(eventSender.Tag)
			Case 0 'éIóπ
				Me.Close()
			Case 2 'ÉwÉãÉv
				subHELPOpen(Me, "html/20075k8g.htm")
		End Select
	End Sub

	Private Sub frmJyuDilgTeaA_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		grdJyuTea1.SuspendLayout()

        GetRegPrivate()

        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Me.Top = 0
            Me.Left = 0
            ' Sizes are divided by GSngSysFntHRatio, so with a ratio of 1.25 the form opens at 640
            ' by 352.
            Me.Width = 800 / GSngSysFntHRatio
            Me.Height = 440 / GSngSysFntHRatio
            Me.MinimumSize = New Size(400 / GSngSysFntHRatio, 138 / GSngSysFntHRatio)

        End If
		Label1.Text = "計算期間 ( " & PeriodStart & "/" & PeriodStartDay & " - " & PeriodEnd & "/" & PeriodEndDay & " )"

		'éûä‘êîéÊìæ
		subJikanSu()

		grdJyuTea1.RowTemplate.Height = 15 / GSngSysFntHRatio
		' Class n lands in column n+1 and teacher n in row n, because column 0, column 1 and row 0
		' are taken by names, total and headers.
		grdJyuTea1.ColumnCount = ClassCount + 2
		grdJyuTea1.RowCount = TeacherCount + 1

		DiTeaNA_PAINT()

		Call SetMousePtr(gintMOUSE_DEFAULT)

		grdJyuTea1.Rows.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		grdJyuTea1.Rows.Item(0).DefaultCellStyle.BackColor = SystemColors.Control
		grdJyuTea1.Rows.Item(0).Frozen = True
		grdJyuTea1.Columns.Item(0).Frozen = True
		grdJyuTea1.SelectionMode = DataGridViewSelectionMode.CellSelect
		grdJyuTea1.Rows(0).DefaultCellStyle.SelectionBackColor = SystemColors.Control
		grdJyuTea1.Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black

        ' Runs the resize handling once, now that the grid has its columns and rows.
        OnResize(eventArgs)

        ' Setting Checked raises CheckedChanged when the state changes, and that handler repaints
        ' the grid in the loaded mode.
        If wkIntRadioB_Hun_or_Jisuu = 0 Then
            RadioB_Jisuu.Checked = True
        Else
            RadioB_Hunsuu.Checked = True
        End If

        grdJyuTea1.ResumeLayout(True)

    End Sub

    Private Sub grdJyuTea1_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles grdJyuTea1.ColumnAdded
		' DataGridView rejects a total FillWeight above 65535. Giving every column a weight of 1
		' keeps a large ClassCount from reaching that limit, which the default weight of 100 per
		' column would.
		e.Column.FillWeight = 1.0!
	End Sub

    Private Sub RadioB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioB_Hunsuu.CheckedChanged, RadioB_Jisuu.CheckedChanged
        ' Both buttons raise this event, the one being cleared as well as the one being set. Only
        ' the newly checked one updates the mode and repaints, so each switch paints once.
        If sender.Checked = True Then
            Select Case sender.Name
                Case "RadioB_Hunsuu"
                    wkIntRadioB_Hun_or_Jisuu = 1
                Case "RadioB_Jisuu"
                    wkIntRadioB_Hun_or_Jisuu = 0
            End Select
            DiTeaNA_PAINT()
        End If
    End Sub
    Private Sub frmJyuDilgTeaA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveRegPrivate()

    End Sub

    Private Sub DiTeaNA_PAINT()
        Try
            'éûä‘êîéÊìæ
            subJikanSu()

            ' Each repaint first clears every data cell from column 1 and row 1 onward, with its
            ' colour, because the class cells below add onto their current text.
            Dim wkintCNT As Short
            Dim i As Short
            Dim intTcmb As Integer
            Dim j As Short

            '/*** ãÛÇ… ***************************************************/

            For wkintCNT = 1 To grdJyuTea1.ColumnCount - 1
                j = grdJyuTea1.RowCount - 1
                For i = 1 To j
                    grdJyuTea1.Item(wkintCNT, i).Value = ""
                    grdJyuTea1.Item(wkintCNT, i).Style.BackColor = Color.Empty
                Next
            Next

            '/*** êÊê∂ì˙íˇï\ï\é¶ ***************************************************/

            If gintTMAX > 0 Then
                grdJyuTea1.Columns.Item(0).Width = 53 / GSngSysFntHRatio
                grdJyuTea1.Item(0, 0).Value = "先生"
                For wkintCNT = 1 To TeacherCount
                    grdJyuTea1.Item(0, wkintCNT).Value = strTname(wkintCNT)
                Next
            End If

            '/*** ã‚ì˙íˇï\ï\é¶ ***************************************************/

            If ClassCount > 0 Then
                grdJyuTea1.Columns.Item(1).Width = 40 / GSngSysFntHRatio
                grdJyuTea1.Item(1, 0).Value = "合計"
                For i = 1 To ClassCount
                    grdJyuTea1.Columns.Item(i + 1).Width = 53 / GSngSysFntHRatio
                    grdJyuTea1.Item(i + 1, 0).Value = strCname(i)
                Next
            End If

            '/*  óÔí˜å`É`ÉFÉbÉN ******************************************************/

            For wkintCNT = 1 To TeacherCount
                ' Each teacher row is built from TeacherLessons and gintTeajyuKMAX as they stand
                ' after subTeaNen is called with that teacher's index. Entries from 1 onward fill
                ' class cells, and entry 0 supplies the total.
                Call subTeaNen(wkintCNT)

                If gintTeajyuKMAX > 0 Then
                    For i = 1 To gintTeajyuKMAX
                        ' Only entries with positive intTimes and a positive class number are
                        ' shown. A class column that receives any such entry is narrowed from 53
                        ' to 40.
                        If TeacherLessons(i).intTimes > 0 And TeacherLessons(i).intCnum > 0 Then
                            grdJyuTea1.Columns.Item(1 + TeacherLessons(i).intCnum).Width = 40 / GSngSysFntHRatio
                            'ÉOÉäÉbÉh
                            If wkIntRadioB_Hun_or_Jisuu = 0 Then
                                If grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value = "" Then
                                    grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value = "0"
                                End If
                                ' Several entries for the same class add up in one cell: with
                                ' "1.0" already there and intTimes 25, the cell becomes 3.5, shown
                                ' as "3.5". Right keeps at most the last seven characters of the
                                ' formatted text.
                                grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value = Strings.Right(Format$((TeacherLessons(i).intTimes / 10) + CDbl(Trim(grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value)), "#,##0.0"), 7) '/* óÔì˙êî */
                            Else
                                If grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value = "" Then
                                    grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value = "0"
                                End If
                                ' Minutes mode adds intMinutes in the same way, but without the
                                ' seven-character cut.
                                grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value = Format$(TeacherLessons(i).intMinutes + CDbl(Trim(grdJyuTea1.Item(1 + TeacherLessons(i).intCnum, wkintCNT).Value)), "#,##0.0")
                            End If
                        End If
                    Next
                End If

                If wkIntRadioB_Hun_or_Jisuu = 0 Then
                    grdJyuTea1.Item(1, wkintCNT).Value = Strings.Right(Format$(TeacherLessons(0).intTimes / 10, "#,##0.0"), 7) '/* óÔêî */
                Else
                    grdJyuTea1.Item(1, wkintCNT).Value = Format$(TeacherLessons(0).intMinutes, "#,##0.0")
                End If

            Next


            For i = 1 To TeacherCount   '/*** ã‚å‰ïΩãœ(êî*10)   ***//*** ã‚à⁄âÒêî ***//*** ã‚ïΩãœ       ***/
                TeaJyuSUM = 0 '/*** ã‚å‰ÉgÉäÉPÅ[ÉxÉã ***/
                TeaJyuNUM = 0 '/*** ã‚à⁄âÒêî       ***/
                TeaJyuPER = 0 '/*** ã‚ïΩãœÉgÉäÉPÅ[ÉxÉã ***/
                For wkintCNT = 1 To ClassCount
                    If grdJyuTea1.Item(1 + wkintCNT, i).Value <> "" Then
                        ' CShort rounds the shown value to a whole number, with halves going to
                        ' even, so 2.5 becomes 2 and 3.5 becomes 4. Zero cells are left out of
                        ' both the sum and the count.
                        intTcmb = CShort(grdJyuTea1.Item(1 + wkintCNT, i).Value)
                        If intTcmb > 0 Then
                            TeaJyuSUM = TeaJyuSUM + intTcmb
                            TeaJyuNUM = TeaJyuNUM + 1
                        End If
                    End If
                Next
                If TeaJyuNUM > 0 Then
                    ' Example: cells 2.5, 3.5 and 0.0 give 2 and 4, a sum of 6, a count of 2 and
                    ' an average of 3. The 4 gets the first tint and the 2 the second, while a
                    ' cell equal to the average keeps the cleared background.
                    TeaJyuPER = TeaJyuSUM / TeaJyuNUM
                    For wkintCNT = 1 To ClassCount
                        If grdJyuTea1.Item(1 + wkintCNT, i).Value <> "" Then
                            intTcmb = CShort(grdJyuTea1.Item(1 + wkintCNT, i).Value)
                            If intTcmb > TeaJyuPER Then '/*** ïΩãœÇÊÇËèÊçÇÉZÉãÇÕãÓêF ***/
                                grdJyuTea1.Item(1 + wkintCNT, i).Style.BackColor = ColorTranslator.FromOle(&HFFCCCC)
                            ElseIf intTcmb < TeaJyuPER Then '/*** ïΩãœÇÊÇËí·çÇÉZÉãÇÕê¬êF ***/
                                grdJyuTea1.Item(1 + wkintCNT, i).Style.BackColor = ColorTranslator.FromOle(&HCCCCFF)
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Any error stops the repaint where it happened and is only reported in a message box,
            ' so the grid can be left partly filled.
            MsgBox(ex.Message)

		End Try
	End Sub

End Class
