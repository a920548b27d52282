' Rebuilds a timetable-entry form from the working record wkSENTAKU. FrmSJyuAdd_Paint resyncs the
' combo boxes and labels, calls GridRenew to fill the grid rows, then writes header texts into
' grid row 0, which stays hidden. The shared flag sFin is False while the rebuild runs, and
' FrmSJyuAdd_Resize does nothing until it is True again. The mouse handlers record the clicked
' cell in COLI and ROWI and pass left double-clicks on to grdSJyu_DblClick. On closing, the user
' confirms if there are unsaved edits, and then sSaveRegS runs.
Option Strict Off
Option Explicit On

Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Every exit path, including the Catch, calls ResumeLayout and sets sFin back to True. A
	''' rebuild that fails or stops early therefore never leaves layout suspended or Resize blocked.
	''' </summary>
	Public Sub FrmSJyuAdd_Paint(ByVal eventSender As System.Object)
		Try
		sFin = False
		Me.SuspendLayout()

		' The combo boxes are refreshed before the early exit below, so they are current even when
		' the grid has no data rows.
		Call SentakuCHG()
		Call ClassCHG(Me.comboC, CCHGFlg0, False)
		Call RoomCHG(Me.comboR, RCHGFlg0, False)
		Call LessonCHG(Me.comboL, LCHGFlg0, False)
		Call TeachCHG(Me.comboT, TCHGFlg0, False)

        ' Exits early when the grid is empty or SNo is negative. If a row exists, row 0 is still
        ' hidden because it holds only header values.
        If (Me.grdSJyu.RowCount < 1 OrElse Me.SNo < 0) Then
			Me.ResumeLayout()
			If (Me.grdSJyu.RowCount > 0) Then grdSJyu.Rows(0).Visible = False
			sFin = True
			Exit Sub
		End If

        ' Columns 0 to 7 hold row information, so the highlighted column JCNO is raised to at
        ' least 8, the first period column. For example, a JCNO of 3 becomes 8.
        If (Me.JCNO <= 7) Then Me.JCNO = 8


        ' ComboN is disabled while its index is set and enabled again afterwards. This only
        ' happens when the index differs from numMAX.
        If (ComboN.SelectedIndex <> wkSENTAKU.numMAX) Then
            ComboN.Enabled = False
            ComboN.SelectedIndex = wkSENTAKU.numMAX
            ComboN.Enabled = True
        End If

        TextRY1.Text = wkSENTAKU.strName1
        TextRY2.Text = wkSENTAKU.strName2

        ' The stored colour applies only when gintSColorFlg is positive. A stored value of 0 is
        ' shown as black.
        If (gintSColorFlg > 0) Then
            If (wkSENTAKU.lngColor = 0) Then
                ComboS.ForeColor = System.Drawing.Color.Black
            Else
                ComboS.ForeColor = System.Drawing.ColorTranslator.FromOle(wkSENTAKU.lngColor)
            End If
        Else
            ComboS.ForeColor = System.Drawing.Color.Black
        End If


        ' The index is changed only when the exact match is at an index greater than zero.
        If (ComboZ.FindStringExact(wkSENTAKU.JName(0)) > 0) Then _
           Me.ComboZ.SelectedIndex = ComboZ.FindStringExact(wkSENTAKU.JName(0))

        ' Renews rows 1 to the last row. Row 0 is the hidden header row and is skipped.
        Call GridRenew(1, Me.grdSJyu.RowCount - 1)
        If (Me.grdSJyu.RowCount > 0) Then
            grdSJyu.Rows(0).Visible = False
        End If

        ' Takes the row of the first selected cell. A selection in row 0, or no selection, maps to
        ' row 1. For example, with 5 rows and row 0 selected, CNO becomes 1.
        Dim CNO As Integer
        If (Me.grdSJyu.SelectedCells.Count > 0) Then
            CNO = Me.grdSJyu.SelectedCells(0).RowIndex
            If (CNO <= 0 AndAlso Me.grdSJyu.RowCount > 1) Then CNO = 1
        Else
            CNO = 1
        End If

        Dim iC, iT, iTNUM, iTCODE, iGNUM, iCNUM As Integer, CCODE As Integer
        iC = Me.wkSENTAKU.CRLT(CNO).intC
        iT = Me.wkSENTAKU.CRLT(CNO).intT

        ' fTJcheck fills iTNUM and iGNUM by reference. A positive result with CCODE other than 1
        ' turns the teacher label to the conflict colour.
        If (fTJcheck(iT, iTCODE, iTNUM, iGNUM, iCNUM, CCODE) > 0 AndAlso CCODE <> 1) Then
            Me._lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)   '重複があったときの色を設定
        Else
            Me._lblT_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        ' The range check 1..gintTeach keeps TEACH from being indexed with a value out of range.
        If (iT <= gintTeach And iT > 0) Then
            Me._lblT_0.Text = Trim(TEACH(iT).strName) & "先生の授業"
        Else
            _lblT_0.Text = ""
        End If
        _lblT_1.Text = iTNUM & " / " & iGNUM

        Dim iCNUM2, iGNUM2, iCCODE2, iTNUM2 As Integer

        ' Same pattern as the teacher check, using class index iC and fCJcheck.
        If (fCJcheck(iC, iCCODE2, iCNUM2, iGNUM2, iTNUM2) > 0) Then
            Me._lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)   '重複があったときの色を設定
        Else
            Me._lblC_0.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        End If
        If (iC <= gintClass And iC > 0) Then
            Me._lblC_0.Text = Trim(CLASS_Renamed(iC).strName) & " の授業"
        Else
            _lblC_0.Text = ""
        End If
        _lblC_1.Text = iCNUM2 & " / " & iGNUM2

        ' Row 0 holds the column header texts, and columns 1 to 6 get fixed captions.
        _lblK_1.Text = CStr(gintSJyugyo)
        grdSJyu.Item(1, 0).Value = "授業ID"
        grdSJyu.Item(2, 0).Value = "先生"
        grdSJyu.Item(3, 0).Value = "科目"
        grdSJyu.Item(4, 0).Value = "クラス"
        grdSJyu.Item(5, 0).Value = "教室"
        grdSJyu.Item(6, 0).Value = "時数"
		Dim iCol As Integer
		' Columns 8 to 39 are the 32 period columns. Each header shows iCol - 7, so column 8 shows
		' "1" and column 39 shows "32".
		For iCol = 8 To 39
            grdSJyu.Columns(iCol).DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
			grdSJyu.Columns(iCol).DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
			grdSJyu.Item(iCol, 0).Value = CStr(iCol - 7)
		Next iCol

		sFin = True

        SenPrepare()

        ' ComboN gets a highlight background whenever DisabledJnums has any entries.
        If (Not wkSENTAKU.DisabledJnums Is Nothing AndAlso wkSENTAKU.DisabledJnums.Count > 0) Then
            ComboN.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
        Else
            ComboN.BackColor = System.Drawing.Color.White
        End If
            Me.ResumeLayout(True)
            Me.Refresh()
            Exit Sub
        Catch ex As Exception
            Me.ResumeLayout(True)
            sFin = True
		End Try
	End Sub
	''' <summary>
	''' Fills grid rows igrdST to igrdED from wkSENTAKU. Column 0 of each row works as a marker. A
	''' row whose column 0 does not yet hold its own row number is rebuilt, either from data or as a
	''' blank row if it lies past intCRLTMAX. Rows that are already marked only get their period
	''' highlight colours refreshed.
	''' </summary>
	Private Sub GridRenew(ByVal igrdST As Integer, ByVal igrdED As Integer)
		Dim iRow As Integer
		Dim iCol, iCol2 As Integer

		Dim m As Integer
        ' The group checkbox and group panel follow bolGroupEnabled on every call.
        If (wkSENTAKU.bolGroupEnabled = True) Then
            ChkGroup.Checked = True
            JyuGroup.Visible = True
        Else
            ChkGroup.Checked = False
            JyuGroup.Visible = False
        End If
        m = igrdED
        For iRow = igrdST To m
			If (grdSJyu.Item(0, iRow).Value <> CStr(iRow)) And (iRow <= wkSENTAKU.intCRLTMAX) Then
                grdSJyu.Item(0, iRow).Value = CStr(iRow)
                grdSJyu.Item(1, iRow).Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                grdSJyu.Item(1, iRow).Value = Strings.Trim(wkSENTAKU.JName(iRow))

                ' gintJColorFlg picks which entity's colour is used for the name column: 1 class,
                ' 2 room, 3 lesson, 4 teacher. Any other value leaves the current colour
                ' unchanged.
                Select Case gintJColorFlg
                    Case 0
                        grdSJyu.Item(1, iRow).Style.ForeColor = System.Drawing.Color.Black
                    Case 1
                        grdSJyu.Item(1, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(CLASS_Renamed(wkSENTAKU.CRLT(iRow).intC).lngColor)
                    Case 2
                        grdSJyu.Item(1, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(ROOM(wkSENTAKU.CRLT(iRow).intR).lngColor)
                    Case 3
                        grdSJyu.Item(1, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(LESSON(wkSENTAKU.CRLT(iRow).intL).lngColor)
                    Case 4
                        grdSJyu.Item(1, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(TEACH(wkSENTAKU.CRLT(iRow).intT).lngColor)
                    Case Else
                End Select

                ' An index of 0 or one beyond gintTeach is reset to 0 inside wkSENTAKU itself, and
                ' the cell is shaded. The name and colour then come from TEACH(0). The lesson,
                ' class and room blocks below follow the same rule.
                If (wkSENTAKU.CRLT(iRow).intT = 0 Or wkSENTAKU.CRLT(iRow).intT > gintTeach) Then
                    grdSJyu.Item(2, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    wkSENTAKU.CRLT(iRow).intT = 0
                Else
                    grdSJyu.Item(2, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintTColorFlg > 0 Then
                    grdSJyu.Item(2, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(TEACH(wkSENTAKU.CRLT(iRow).intT).lngColor)
                Else
                    grdSJyu.Item(2, iRow).Style.ForeColor = System.Drawing.Color.Black
                End If
                grdSJyu.Item(2, iRow).Value = Strings.Trim(TEACH(wkSENTAKU.CRLT(iRow).intT).strName)


                If (wkSENTAKU.CRLT(iRow).intL = 0 Or wkSENTAKU.CRLT(iRow).intL > gintLesson) Then
                    grdSJyu.Item(3, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    wkSENTAKU.CRLT(iRow).intL = 0
                Else
                    grdSJyu.Item(3, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintLColorFlg > 0 Then
                    grdSJyu.Item(3, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(LESSON(wkSENTAKU.CRLT(iRow).intL).lngColor)
                Else
                    grdSJyu.Item(3, iRow).Style.ForeColor = System.Drawing.Color.Black
                End If
                grdSJyu.Item(3, iRow).Value = Strings.Trim(LESSON(wkSENTAKU.CRLT(iRow).intL).strName)

                If (wkSENTAKU.CRLT(iRow).intC = 0 Or wkSENTAKU.CRLT(iRow).intC > gintClass) Then
                    grdSJyu.Item(4, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    wkSENTAKU.CRLT(iRow).intC = 0
                Else
                    grdSJyu.Item(4, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintCColorFlg > 0 Then
                    grdSJyu.Item(4, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(CLASS_Renamed(wkSENTAKU.CRLT(iRow).intC).lngColor)
                Else
                    grdSJyu.Item(4, iRow).Style.ForeColor = System.Drawing.Color.Black
                End If
                grdSJyu.Item(4, iRow).Value = Strings.Trim(CLASS_Renamed(wkSENTAKU.CRLT(iRow).intC).strName)


                If (wkSENTAKU.CRLT(iRow).intR = 0 Or wkSENTAKU.CRLT(iRow).intR > gintRoom) Then
                    grdSJyu.Item(5, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
                    wkSENTAKU.CRLT(iRow).intR = 0
                Else
                    grdSJyu.Item(5, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                End If
                If gintRColorFlg > 0 Then
                    grdSJyu.Item(5, iRow).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(ROOM(wkSENTAKU.CRLT(iRow).intR).lngColor)
                Else
                    grdSJyu.Item(5, iRow).Style.ForeColor = System.Drawing.Color.Black
                End If
                grdSJyu.Item(5, iRow).Value = Strings.Trim(ROOM(wkSENTAKU.CRLT(iRow).intR).strName)

                iCol2 = 0
                ' Column 7 shows intG. The column 6 count is built up in iCol2.
                grdSJyu.Item(7, iRow).Value = CStr(wkSENTAKU.CRLT(iRow).intG)
                iCol2 = 0
                For iCol = 1 To 32
                    ' Highlights period column JCNO on rows above 0 that are either not the last
                    ' grid row or are exactly intCRLTMAX. For example, JCNO = 10 highlights iCol =
                    ' 3.
                    If (JCNO = 7 + iCol And iRow > 0 And (iRow < grdSJyu.RowCount - 1 _
                                                                        Or iRow = wkSENTAKU.intCRLTMAX)) Then

                        grdSJyu.Item(7 + iCol, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(7 + iCol, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                    End If
                    ' Character iCol of jFlg marks whether that period is set.
                    If (Mid(New String(Me.wkSENTAKU.CRLT(iRow).jFlg), iCol, 1) = "○") Then
                        ' Normalises intHOPT in the shared intNKJH entry for the column. The tens
                        ' digit is forced to 3, and the units digit picks the symbol shown. For
                        ' example, 21 becomes 31 and shows "＜". Values 0 and 1 leave the cell
                        ' blank, but the period still counts.
                        Select Case Me.wkSENTAKU.intNKJH(iCol).intHOPT
                            Case 0, 1
                                grdSJyu.Item(7 + iCol, iRow).Value = ""
                            Case 10, 20, 30, 40
                                Me.wkSENTAKU.intNKJH(iCol).intHOPT = 30
                                grdSJyu.Item(7 + iCol, iRow).Value = "○"
                            Case 11, 21, 31, 41
                                Me.wkSENTAKU.intNKJH(iCol).intHOPT = 31
                                grdSJyu.Item(7 + iCol, iRow).Value = "＜"
                            Case 12, 22, 32, 42
                                Me.wkSENTAKU.intNKJH(iCol).intHOPT = 32
                                grdSJyu.Item(7 + iCol, iRow).Value = "－"
                            Case 13, 23, 33, 43
                                Me.wkSENTAKU.intNKJH(iCol).intHOPT = 33
                                grdSJyu.Item(7 + iCol, iRow).Value = "＞"
                            Case Else
                        End Select
                        ' Every set flag is counted, whatever the intHOPT value, and the total
                        ' goes into column 6. For example, three set flags show "3".
                        iCol2 = iCol2 + 1
                    Else
                        grdSJyu.Item(7 + iCol, iRow).Value = ""
                    End If
                Next iCol
                grdSJyu.Item(6, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                grdSJyu.Item(6, iRow).Value = CStr(iCol2)
            ElseIf (grdSJyu.Item(0, iRow).Value <> CStr(iRow)) And (iRow > wkSENTAKU.intCRLTMAX) Then
                grdSJyu.Item(0, iRow).Value = CStr(iRow)
                grdSJyu.Item(1, iRow).Value = ""
                grdSJyu.Item(2, iRow).Value = ""
                grdSJyu.Item(3, iRow).Value = ""
                grdSJyu.Item(4, iRow).Value = ""
                grdSJyu.Item(5, iRow).Value = ""
                For iCol = 1 To 32
                    grdSJyu.Item(7 + iCol, iRow).Value = ""
                    If (JCNO = 7 + iCol And iRow > 0 And (iRow < grdSJyu.RowCount - 1 _
                                                                        Or iRow = wkSENTAKU.intCRLTMAX)) Then

                        grdSJyu.Item(7 + iCol, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(7 + iCol, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                    End If
                Next iCol
            Else
                For iCol = 1 To 32
                    If (JCNO = 7 + iCol And iRow > 0 And (iRow < grdSJyu.RowCount - 1 _
                                                                        Or iRow = wkSENTAKU.intCRLTMAX)) Then

                        grdSJyu.Item(7 + iCol, iRow).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFC0)
                    Else
                        grdSJyu.Item(7 + iCol, iRow).Style.BackColor = System.Drawing.SystemColors.Window
                    End If
                Next iCol
            End If
        Next iRow
        Call FandS.DGVHead(grdSJyu)
        ' Row 0 is hidden again after DGVHead runs.
        grdSJyu.Rows(0).Visible = False
	End Sub
	Public Sub FrmSJyuAdd_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		' Ignores resizes during a rebuild and while the form is small. The size is converted with
		' 15 units per pixel, so a height of 139 gives 2085 and exits, while a height of 140 gives
		' 2100 and continues.
		If (sFin = False) Then Exit Sub
		If (15 * Me.Height < 2100) Then Exit Sub
        If (15 * Me.Width < 3000) Then
            Exit Sub
        End If
        Try
            ' Estimates the number of visible rows from grid height and font size. For example, a
            ' height of 300 with a 9-point font gives Int(4500 / 9 / 22) - 1 = 21. Any exception
            ' is ignored.
            Me.iJYUCount = Int(15 * grdSJyu.Height / grdSJyu.Font.SizeInPoints / 22) - 1
        Define.SentakYSize = 15 * Me.Height
		Exit Sub
		Catch ex As Exception
		End Try
	End Sub
    Private Sub FrmSJyuAdd_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' 編集中なら確認ダイアログ
            If isEdited Then
                ' If the user cancels, closing is stopped and sSaveRegS is skipped. Otherwise
                ' sSaveRegS runs on every close, and any exception is ignored so the form still
                ' closes.
                If MessageBox.Show(mdi2020.Instance, "内容が編集中です。登録せずに画面を閉じますか？", "編集内容破棄の確認", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.Cancel Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If
            sSaveRegS()

        Catch ex As Exception
        End Try
    End Sub
    Private Sub grdSJyu_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseDown
        ' MouseFlg is set on every press. COLI and ROWI change only for cells past row 0 and
        ' column 0, so clicks on header cells keep the previous position.
        MouseFlg = 1
        If (e.RowIndex > 0 And e.ColumnIndex > 0) Then
            COLI = e.ColumnIndex
            ROWI = e.RowIndex
        End If
    End Sub
    Private Sub grdSJyu_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSJyu.CellMouseDoubleClick
        ' Only left-button double-clicks on data rows are passed on. Row 0 and the column header
        ' row are ignored.
        If e.RowIndex <= 0 OrElse e.Button <> System.Windows.Forms.MouseButtons.Left Then Return
        grdSJyu_DblClick(e.ColumnIndex, e.RowIndex)
    End Sub
End Class
