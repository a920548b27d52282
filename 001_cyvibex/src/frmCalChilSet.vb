' A dialog that applies one day setting to every calendar day between a chosen start and end month
' and day. The per-period pattern lives in the shared workIJigen array. The legend clicks, the
' picDaySet mouse handler and the Load defaults all write to it, and subCalSDISP redraws it.
' UpdateFlg records any edit and endType records how the dialog was closed. FormClosing uses both
' flags to decide whether to find the matching ActualRecords range and write the pattern, day type
' and texts into workNenKan and WorkNnTBL. Load must fill the month combos before selecting in
' them, because each month selection rebuilds its day combo.
Imports System.Runtime.InteropServices.Marshal
Imports VB = Microsoft.VisualBasic
Friend Class frmCalChilSet
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 0 means the form was closed without a button, 1 means the Tag 0 button was used (apply) and
    ''' 2 means the Tag 1 button was used (discard).
    ''' </summary>
    Private endType As Short = 0
    ''' <summary>
    ''' Set to 1 by every edit handler, including the combo handler that Load itself triggers, which
    ''' is why Load clears it again at its end.
    ''' </summary>
    Private UpdateFlg As Short

    Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.TextChanged, _cmbNenGetu_1.TextChanged
        ' Forwards typed text to the selection handler so that the day list is rebuilt the same
        ' way as for a pick from the list.
        cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
    End Sub
	
	Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_0.SelectedIndexChanged, _cmbNenGetu_1.SelectedIndexChanged

        ' Tag 0 marks the start month combo and Tag 1 the end month combo; the late-bound Tag is
        ' converted to Short.
        Dim Index As Short = eventSender.Tag

        Select Case Index
            Case 0
                _hinichi_0.Items.Clear()
                ' Day items are right-aligned to two characters: 5 becomes " 5" and 12 stays "12".
                ' The count comes from MonthDays at the 1-based month position.
                For ii As Short = 1 To MonthDays(eventSender.SelectedIndex + 1)
                    _hinichi_0.Items.Insert(ii - 1, VB.Right(" " & Trim(Str(ii)), 2))
                Next ii
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                For ii As Short = 1 To MonthDays(eventSender.SelectedIndex + 1)
                    _hinichi_1.Items.Insert(ii - 1, VB.Right(" " & Trim(Str(ii)), 2))
                Next ii
                ' The end day defaults to the month's last item, so a 30-day month selects index
                ' 29 ("30"), while the start day defaults to the first.
                _hinichi_1.SelectedIndex = MonthDays(eventSender.SelectedIndex + 1) - 1
        End Select
        UpdateFlg = 1
    End Sub
	
    ''' <summary>
    ''' Tag 0 and Tag 1 record endType and close, which lets FormClosing apply or discard; Tag 2
    ''' only opens help and keeps the form open.
    ''' </summary>
    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_2.Click, _ComOkCancel_1.Click, _ComOkCancel_0.Click
        Dim Index As Short = eventSender.Tag
        Select Case Index
            Case 0
                endType = 1
                Me.Close()
            Case 1
                endType = 2
                Me.Close()
            Case 2
                Call subHELPOpen(Me, "html/20071cxc.htm")

        End Select
    End Sub

    Private Sub frmCalChilSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim intTmp As Short
        Dim ii As Short
        Me.CenterToParent()

        UpdateFlg = 0
        endType = 0

        Me.Height = CInt(241.33333333333334 / GSngSysFntHRatio)
        ' Width grows with the number of periods: 6 periods give 180+3600=3780, below 5200, so the
        ' fixed width is used; 9 periods give 5580, times 1/15, which is 372 before scaling.
        ii = 180 + (600 * gintHMAX)
        If ii < 5200 Then
            Me.Width = CInt(346.6666666666667 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(0.06666666666666667 * ii / GSngSysFntHRatio)
        End If
        ' (ii-80)/15 gives 40 units per period plus a margin (6 periods: 3700/15≈246.7), matching
        ' the 40-unit cells drawn by subCalSDISP.
        picDaySet.Width = CInt((ii - 80) / 15 / GSngSysFntHRatio)
        picDaySet.Height = CInt(57 / GSngSysFntHRatio)

        _cmbNenGetu_0.Enabled = False
        _cmbNenGetu_1.Enabled = False
        _cmbNenGetu_0.Items.Clear()
        _cmbNenGetu_1.Items.Clear()
        For intTmp = 1 To 12
            _cmbNenGetu_0.Items.Add(gstrNENGETU(intTmp))
            _cmbNenGetu_1.Items.Add(gstrNENGETU(intTmp))
        Next intTmp
        _cmbNenGetu_0.Enabled = True
        _cmbNenGetu_1.Enabled = True

        ' Selecting a month raises SelectedIndexChanged, which fills the day combo, so the day
        ' indexes on the next lines are only valid after this.
        _cmbNenGetu_0.SelectedIndex = 0
        _cmbNenGetu_1.SelectedIndex = 0
        _hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0

        ' Restores the previously applied range by matching the saved month strings against
        ' gstrNENGETU. Each day is set after its month, because the month change refills and
        ' resets the day list.
        For intTmp = 1 To 12
            If gstrInST = gstrNENGETU(intTmp) Then
                _cmbNenGetu_0.SelectedIndex = intTmp - 1
                _hinichi_0.SelectedIndex = Val(gstrInSTD) - 1
            End If
            If gstrInED = gstrNENGETU(intTmp) Then
                _cmbNenGetu_1.SelectedIndex = intTmp - 1
                _hinichi_1.SelectedIndex = Val(gstrInEDD) - 1
            End If
        Next intTmp
        ' When the current record carries a month or day, both ends collapse onto that single day,
        ' overriding the restored range.
        If workNenKan(workNenIndex).intNenGetu >= 1 Then
            _cmbNenGetu_0.SelectedIndex = workNenKan(workNenIndex).intNenGetu - 1
            _cmbNenGetu_1.SelectedIndex = workNenKan(workNenIndex).intNenGetu - 1
        End If

        If workNenKan(workNenIndex).intNiti >= 1 Then
            _hinichi_0.SelectedIndex = workNenKan(workNenIndex).intNiti - 1
            _hinichi_1.SelectedIndex = workNenKan(workNenIndex).intNiti - 1
        End If
        Me.CenterToParent()

			Call subCalSDISP()

        ' The stored memo and event fields are turned into strings with New String and trimmed for
        ' display.
        _txtGyoji_0.Text = Trim(New String(workNenKan(workNenIndex).strMemo))
        _txtGyoji_1.Text = Trim(New String(workNenKan(workNenIndex).strGyoji))


        ' Maps ntype to the combo: 0 or 10 give index 0, and 1..9 give 10-ntype (ntype 3 gives
        ' index 7). Any other value leaves the selection unchanged. FormClosing applies the
        ' inverse mapping.
        Select Case workNenKan(workNenIndex).ntype
            Case 0, 10
                ComboB_JissekiNtype.SelectedIndex = 0
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                ComboB_JissekiNtype.SelectedIndex = 10 - workNenKan(workNenIndex).ntype
            Case Else

        End Select
        UpdateFlg = 0
    End Sub

    Private Sub frmCalChilSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim j As Short
        Dim K5 As Integer
        Dim gettu As Integer
        Dim hi As Integer
        Dim iNen As Integer
        Dim iGetu As Integer
        Dim yobi As Integer
        Dim intFLG1_F As Short
        Dim intFLG3_F As Short

        ' The prompt only appears when the form was closed without a button and something changed.
        ' Yes applies, No discards, and Cancel keeps the form open.
        If endType = 0 And UpdateFlg = 1 Then

            Select Case MsgBox("指定期間のカレンダに設定しますか？", VB.MsgBoxStyle.YesNoCancel, "カレンダ設定入力")
                Case VB.MsgBoxResult.Yes
                    endType = 1
                Case VB.MsgBoxResult.No
                    endType = 2
                Case VB.MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Nothing is written for endType 0 (unchanged and closed without a button) or endType 2.
        If endType = 2 Or endType = 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Call SetMousePtr(gintMOUSE_HOURGLASS)

            Dim intGetu_S As Short
            Dim intGetu_E As Short
            Dim intnNi_S As Short
            Dim intnNi_E As Short


            intGetu_S = _cmbNenGetu_0.SelectedIndex
            intGetu_E = _cmbNenGetu_1.SelectedIndex
            intnNi_S = _hinichi_0.SelectedIndex
            intnNi_E = _hinichi_1.SelectedIndex

            ' Puts the ends in combo order. Reversed months swap both months and days, for example
            ' start at index 3 day 20 and end at index 1 day 5 become start 1/5 and end 3/20.
            ' Equal months with reversed days swap only the days.
            If intGetu_S > intGetu_E Then
                intGetu_S = _cmbNenGetu_1.SelectedIndex
                intGetu_E = _cmbNenGetu_0.SelectedIndex
                intnNi_S = _hinichi_1.SelectedIndex
                intnNi_E = _hinichi_0.SelectedIndex
            ElseIf intGetu_S = intGetu_E And intnNi_S > intnNi_E Then
                intnNi_S = _hinichi_1.SelectedIndex
                intnNi_E = _hinichi_0.SelectedIndex
            End If

            gstrInST = gstrNENGETU(intGetu_S + 1)
            ' The day text is read from the combo whose month matches, so after a swap the start
            ' day comes from _hinichi_1.
            gstrInSTD = FandS.CMBGetItemString(If(intGetu_S = _cmbNenGetu_0.SelectedIndex, _hinichi_0, _hinichi_1), intnNi_S)
            gstrInED = gstrNENGETU(intGetu_E + 1)
            gstrInEDD = FandS.CMBGetItemString(If(intGetu_E = _cmbNenGetu_1.SelectedIndex, _hinichi_1, _hinichi_0), intnNi_E)

            Dim intFLG_ACTIVE As Short

            intFLG_ACTIVE = 0
            For j = 1 To 12
                If gstrInST = gstrNENGETU(j) Then
                    intFLG_ACTIVE = 1
                End If
                If gstrInED = gstrNENGETU(j) Then
                    intFLG_ACTIVE = 0
                End If
            Next j


            Dim intTmp As Short
            Dim intST As Short
            Dim intED As Short
            intST = 0
            intED = 0
            ' Finds the record indexes whose atDate equals the dates parsed from "month/day". The
            ' scan stops at the end match, and an index that never matches stays 0.
            For intTmp = 1 To 366
                If ActualRecords(intTmp).atDate = CDate(gstrInST & "/" & gstrInSTD) Then
                    intST = intTmp
                End If
                If ActualRecords(intTmp).atDate = CDate(gstrInED & "/" & gstrInEDD) Then
                    intED = intTmp
                    Exit For
                End If
            Next intTmp

            ' The shared workNenIndex is the loop counter, so after the loop it holds intED+1
            ' rather than the record shown at Load.
            For workNenIndex = intST To intED

                ' The WorkNnTBL entry is replaced by the Clone result of the ActualRecords entry
                ' before its periods are cleared below.
                WorkNnTBL(workNenIndex) = ActualRecords(workNenIndex).Clone(ActualRecords(workNenIndex))

                hi = Nenkan(workNenIndex).intNiti
                ' gintGETU and gintNEN turn the stored month position into the real month and
                ' year, which are used to build the midnight dates below.
                gettu = Nenkan(workNenIndex).intNenGetu
                iGetu = gintGETU(gettu)
                iNen = gintNEN(gettu)
                yobi = Nenkan(workNenIndex).intYOBI + 1

                ' With Check1 checked, only days whose intYOBI is below 5 are changed; unchecked,
                ' every day in the range is changed.
                If (Check1.CheckState = 0) Or ((Check1.CheckState = 1) And (workNenKan(workNenIndex).intYOBI < 5)) Then

                    ' Index 0 stores 0, 1..9 store 10-index (index 7 stores 3), and 10 or more
                    ' stores 0.
                    Select Case ComboB_JissekiNtype.SelectedIndex
                        Case 0  '"通常授業"
                            workNenKan(workNenIndex).ntype = 0
                        Case Else
                            If ComboB_JissekiNtype.SelectedIndex < 10 Then
                                workNenKan(workNenIndex).ntype = 10 - ComboB_JissekiNtype.SelectedIndex
                            Else
                                workNenKan(workNenIndex).ntype = 0
                            End If
                    End Select

                    ' Copies each period state. State 1 and state 3 raise the flags used for the
                    ' summary in intJigen(0). State 0 resets every class's period dates to
                    ' midnight of that day, zeroes its counts and marks the record updated.
                    For j = 1 To gintHMAX
                        workNenKan(workNenIndex).intJigen(j) = workIJigen(j)

                        If workIJigen(j) = 1 Then
                            intFLG1_F = 1
                        End If
                        If workIJigen(j) = 3 Then
                            intFLG3_F = 3
                        End If
                        If workIJigen(j) = 0 Then
                            For K5 = 1 To ClassCount
                                WorkNnTBL(workNenIndex).CL(K5).DateJigenFromTo(j).DateFrom = New Date(iNen, iGetu, hi, 0, 0, 0)
                                WorkNnTBL(workNenIndex).CL(K5).DateJigenFromTo(j).DateTo = New Date(iNen, iGetu, hi, 0, 0, 0)
                                WorkNnTBL(workNenIndex).CL(K5).Lnum(j) = 0
                                WorkNnTBL(workNenIndex).CL(K5).Rnum(j) = 0
                                WorkNnTBL(workNenIndex).CL(K5).Tnum(j) = 0
                            Next
                            WorkNnTBL(workNenIndex).updated = True

                        End If

                    Next j

                    ' Summary code: any state 3 gives 2 when a state 1 also exists, otherwise 3.
                    ' Without state 3, any state 1 gives 8 on intYOBI 5, otherwise 1. With neither
                    ' state, the code is 9.
                    If intFLG3_F = 3 Then
                        '全休
                        If intFLG1_F = 1 Then
                            '全休一時限授業
                            workNenKan(workNenIndex).intJigen(0) = 2
                        Else
                            '全休時限行事
                            workNenKan(workNenIndex).intJigen(0) = 3
                        End If
                    Else '半休または、平日
                        If intFLG1_F = 1 Then
                            If workNenKan(workNenIndex).intYOBI = 5 Then
                                '半休一時限土曜授業
                                workNenKan(workNenIndex).intJigen(0) = 8
                            Else
                                '平日一時限授業
                                workNenKan(workNenIndex).intJigen(0) = 1
                            End If
                        Else
                            '平日時限行事
                            workNenKan(workNenIndex).intJigen(0) = 9
                        End If
                    End If

                    ' AndAlso binds tighter than OrElse. The memo is written unless the new text
                    ' is blank and the existing memo is in StrArlHoliday, except that a single-day
                    ' range always writes. So a blank entry keeps a holiday name across a range
                    ' but clears it for one day.
                    If Not (Trim(_txtGyoji_0.Text) = "" AndAlso StrArlHoliday.Contains(Trim(New String(workNenKan(workNenIndex).strMemo)))) _
                       OrElse _hinichi_0.SelectedIndex = _hinichi_1.SelectedIndex AndAlso _cmbNenGetu_0.SelectedIndex = _cmbNenGetu_1.SelectedIndex Then
                        workNenKan(workNenIndex).strMemo = Trim(_txtGyoji_0.Text)
                    End If
                    ' The same test reads strMemo, after the step above may already have replaced
                    ' it, to decide whether strGyoji is written.
                    If Not (Trim(_txtGyoji_1.Text) = "" AndAlso StrArlHoliday.Contains(Trim(New String(workNenKan(workNenIndex).strMemo)))) _
                        OrElse _hinichi_0.SelectedIndex = _hinichi_1.SelectedIndex AndAlso _cmbNenGetu_0.SelectedIndex = _cmbNenGetu_1.SelectedIndex Then
                        workNenKan(workNenIndex).strGyoji = Trim(_txtGyoji_1.Text)
                    End If

                End If

            Next workNenIndex
            UpdateFlg = 1
			
            Call SetMousePtr(gintMOUSE_DEFAULT)
			
        End If
    End Sub


    ''' <summary>
    ''' A legend click sets every period to the Tag state (0, 1 or 3) and redraws.
    ''' </summary>
    Private Sub Label1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Label1_0.Click, _Label1_1.Click, _Label1_3.Click
        Dim Index As Short = eventSender.Tag
        Dim i As Short

        UpdateFlg = 1
        For i = 1 To gintHMAX
            workIJigen(i) = Index
        Next i
        Call subCalSDISP()
    End Sub

    ''' <summary>
    ''' Same as the label handler: the Tag value becomes the state of every period.
    ''' </summary>
    Private Sub picBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _picBOX_0.Click, _picBOX_1.Click, _picBOX_3.Click

        Dim Index As Short = eventSender.Tag
        Dim i As Short

        UpdateFlg = 1
        For i = 1 To gintHMAX
            workIJigen(i) = Index
        Next i
        Call subCalSDISP()
    End Sub
	
    Private Sub picDaySet_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picDaySet.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X '値を渡す
        Dim Y As Single = eventArgs.Y '値を渡す

        Dim shtCnt As Short

        ' The period is found from X in 40-unit cells; with a ratio of 1, X=85 gives
        ' Int(2.125)+1=3. Clicks in the top 16 pixels, the caption row, are ignored.
        shtCnt = VB.Int(X / (40 / GSngSysFntHRatio)) + 1
        If Y <= 16 Then Exit Sub

        UpdateFlg = 1

        ' Each click cycles the state 0 → 3 → 1 → 0; any other value is left unchanged.
        Select Case workIJigen(shtCnt)
            Case 0
                workIJigen(shtCnt) = 3
            Case 1
                workIJigen(shtCnt) = 0
            Case 3
                workIJigen(shtCnt) = 1
        End Select

        Call subCalSDISP()

        picDaySet.Refresh()
        GC.Collect()
        Application.DoEvents()

    End Sub
	
    Private Sub txtGyoji_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtGyoji_0.TextChanged, _txtGyoji_1.TextChanged
        Dim Index As Short = eventSender.Tag
        UpdateFlg = 1
    End Sub
	
	''' <summary>
	''' Redraws the period strip into a new bitmap and disposes the old image after the swap. Each
	''' period gets a 36×34 cell at x=(i-1)*40+2 with its "n時限" caption above: red for 0, aqua for 1
	''' and yellow otherwise. Period 2, for example, starts at x=42.
	''' </summary>
	Private Sub subCalSDISP()
		Dim brushIJigen As System.Drawing.Brush
		Dim i As Short
		Dim gr As System.Drawing.Graphics

        Dim oldImage As System.Drawing.Image = picDaySet.Image
        picDaySet.Image = New System.Drawing.Bitmap(picDaySet.Width, picDaySet.Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()


        gr = System.Drawing.Graphics.FromImage(picDaySet.Image)

        For i = 1 To gintHMAX
            Select Case workIJigen(i)
                Case 0
                    brushIJigen = System.Drawing.Brushes.Red
                Case 1
                    brushIJigen = System.Drawing.Brushes.Aqua
                Case Else
                    brushIJigen = System.Drawing.Brushes.Yellow
            End Select
            gr.FillRectangle(brushIJigen, CSng(((i - 1) * 40) + 2) / GSngSysFntHRatio, 16 / GSngSysFntHRatio, 36 / GSngSysFntHRatio, 34 / GSngSysFntHRatio)

            Call PSTRMaker(CSng((i * 40) - 38) / GSngSysFntHRatio, 2 / GSngSysFntHRatio, Format(i, "#") & "時限", picDaySet.Font, System.Drawing.Color.Black, gr)
        Next i
        gr.Dispose()

        picDaySet.Refresh()
        GC.Collect()
    End Sub
End Class
