' Records what was actually taught on one day of the year table. Grid1 has, per class, a lesson
' row (odd) and a teacher row (even) for each period column; DGV_Times has the same layout with
' start and end times. Every edit goes into basFileN.WorkNnTBL(workNenIndex), a working copy that
' ComCal_Click clones from ActualRecords when the day changes and that frmCalChilSet2_FormClosing
' clones back on save. Floating combos and time pickers commit in their Leave handlers, and every
' change path ends by rebuilding both grids through subGridDISP_J. UpdateFlg marks unsaved work,
' SFin keeps ReDisp's own control updates from counting as edits, and AllDELflg decides whether a
' save wipes the day.
Option Explicit On

Partial Friend Class frmCalChilSet2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' frmCalChilSet2_FormClosing saves only when this ends as 1. Both 2 and 0 leave without
    ''' writing, so ComCal_Click sets it to 0 before calling the closing handler, which then asks
    ''' whether to save.
    ''' </summary>
    Dim endType As Short '終了処理タイプ     '0:表示中 1:(バツ)アプリ終了 2:キャンセル
    ''' <summary>
    ''' Load and day changes set this to 1, and each single edit clears it to 0. Command1 index 1
    ''' sets it back to 1, so a save made while it is still 1 clears every class, band number and
    ''' JikanFile of the day.
    ''' </summary>
    Dim AllDELflg As Short '授業すべて削除（休業を除く）してからの保存ならTrue
    ''' <summary>
    ''' Set by Grid1_CellMouseDoubleClick when Combo0 (lesson names) opens over a lesson row:
    ''' column, row, and the combo index shown at that moment. Combo0_Leave compares against c0K to
    ''' skip unchanged cells, and Escape restores it.
    ''' </summary>
    Dim c0C, c0R, c0K As Short '休業、授業、行事について実際にその欄をクリックしたときのポインタ
    ''' <summary>
    ''' Same triple for Combo1 (teacher names) opened over an even teacher row; Combo1_Leave
    ''' restores focus to (c1C, c1R) and skips the write when the index still equals c1K.
    ''' </summary>
    Dim c1C, c1R, c1K As Short
    ''' <summary>
    ''' Same triple for Combo2, which Grid1_CellMouseUp opens over a header-row cell; c2R is always
    ''' 0 there and c2K holds the column's band number from obiNo.
    ''' </summary>
    Dim c2C, c2R, c2K As Short
    ''' <summary>
    ''' 1 when the day has changes not yet copied to ActualRecords. Most edit handlers set it only
    ''' while SFin is True; the cancel button and FormClosing read it to decide whether to ask.
    ''' </summary>
    Dim UpdateFlg As Short
    ''' <summary>
    ''' Kept as a field so ComCal_Click, which calls the closing handler directly, can see whether
    ''' the user chose Cancel in the save prompt and stop before changing day.
    ''' </summary>
    Dim res As Short
    ''' <summary>
    ''' False while ReDisp refills the controls. Handlers raised by that refill (memo text, type
    ''' combo, entry-type radios) see False and do not mark the day changed; ReDisp sets it True
    ''' when done.
    ''' </summary>
    Dim SFin As Boolean = False
    ''' <summary>
    ''' The DGV_Times cell being edited by whichever time picker is visible; the pickers' Leave
    ''' handlers turn its row and column back into a class and period to store the value.
    ''' </summary>
    Dim Currentcell As DataGridViewCell

    '以下の変数は、クリックされた時点の画面の表示年月日を意味する
    Dim currentYear, currentMonthIndex, currentMonthNum, currentDay, currentYOBI As Integer

    Public Sub New()
        InitializeComponent()
        ' The paste handlers take no arguments and turn pasted text on either grid back into
        ' numbers in WorkNnTBL, so the table stays the source of truth after a paste.
        AddHandler Grid1.Pasted, AddressOf Grid1_Pasted
        AddHandler DGV_Times.Pasted, AddressOf DGV_Times_Pasted
    End Sub

    Private Sub Combo0_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo0.SelectedIndexChanged
        ' Hiding the focused combo takes focus away from it, so the actual commit happens in
        ' Combo0_Leave rather than here.
        Combo0.Visible = False
    End Sub

    Private Sub Combo0_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo0.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Return and Tab are swallowed so they neither move the grid nor commit early. Escape puts
        ' back the index seen when the combo opened, so the Leave raised by focusing Grid1 finds
        ' no change and writes nothing.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab
                'ダミー 何もしない
            Case System.Windows.Forms.Keys.Escape
                Combo0.SelectedIndex = c0K
                Grid1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Commits the lesson chosen in Combo0 into the lesson row at (c0C, c0R), then puts the grid
    ''' selection back where it was.
    ''' </summary>
    Private Sub Combo0_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo0.Leave
        Dim s As String
        Dim r As Short
        Dim c As Short

        Combo0.Visible = False

        '    ホーカス移動　行と列の Ｎｏ のみ記憶
        If Grid1.SelectedCells IsNot Nothing Then
            ' Remembers the first selected cell so focus can return to it after the edited cell is
            ' reselected; (1, 1) is the fallback.
            r = Grid1.SelectedCells(0).RowIndex
            c = Grid1.SelectedCells(0).ColumnIndex
        Else
            r = 1
            c = 1
        End If

        '    クリックした場所と同内容なら何もしない
        If Combo0.SelectedIndex = c0K Then Exit Sub

        ' Everything below runs only when the chosen index differs from c0K.
        SetMousePtr(gintMOUSE_HOURGLASS)

        Grid1.Item(c0C, c0R).Selected = True

        ' An index of -1 (nothing chosen) is treated as the first item, index 0.
        If Combo0.SelectedIndex < 0 Then Combo0.SelectedIndex = 0

        ' The combo index doubles as the lesson number: combSET inserted strLname(c) at position
        ' c, so the same table gives the name to show.
        s = basFileN.strLname(Combo0.SelectedIndex)

        '    ０以外(休業),、最大数以下（定義確認済）なら正規の授業のはず
        Grid1.Item(c0C, c0R).Value = s '正規の授業名セット
        ' Two grid rows per class, so the class is Int((row + 1) / 2): rows 1 and 2 give class 1,
        ' row 5 gives Int(3) = 3. Lnum is indexed by period column and is written whether or not
        ' the cell is visible.
        basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((c0R + 1) / 2))).Lnum(c0C) = CShort(Combo0.SelectedIndex) '表示非表示に関わらず、新分類を登録

        ' Indices beyond LessonColumnMax go through gyojiSET for this single cell, so event
        ' handling applies to it.
        If Combo0.SelectedIndex > basFileN.LessonColumnMax Then
            gyojiSET(c0C, c0C, c0R, c0R)
        End If

        ' AllDELflg is cleared so a later save keeps this edit instead of wiping the day.
        If SFin Then UpdateFlg = 1
        AllDELflg = 0

        '    ホーカス復帰
        Grid1.Item(c, r).Selected = True

        SetMousePtr(gintMOUSE_DEFAULT)
        ' Lets pending paint messages run so the new cell text shows before the handler returns.
        Application.DoEvents()
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Combo1.Visible = False
    End Sub

    Private Sub Combo1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab
                'ダミー 何もしない
            Case System.Windows.Forms.Keys.Escape
                Combo1.SelectedIndex = c1K
                Grid1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Commits the teacher chosen in Combo1 into the even row at (c1C, c1R). Unlike Combo0_Leave,
    ''' focus goes back to the edited cell itself.
    ''' </summary>
    Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
        Dim s As String
        Dim r As Short
        Dim c As Short

        Combo1.Visible = False
        r = c1R
        c = c1C

        'ホーカス復帰
        Grid1.Item(c, r).Selected = True

        ' Same index as when opened: nothing changed, so nothing is written and UpdateFlg stays as
        ' it was.
        If Combo1.SelectedIndex = c1K Then Exit Sub

        SetMousePtr(gintMOUSE_HOURGLASS)

        Grid1.Item(c1C, c1R).Selected = True
        If Combo1.SelectedIndex < 0 Then Combo1.SelectedIndex = 0

        ' Teacher numbers line up with combo positions the same way lesson numbers do, because
        ' combSET inserted strTname(c) at index c.
        s = basFileN.strTname(Combo1.SelectedIndex)
        Grid1.Item(c1C, c1R).Value = s
        ' The teacher number goes into Tnum of the class owning this even row, at the edited
        ' period.
        basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((c1R + 1) / 2))).Tnum(c1C) = CShort(Combo1.SelectedIndex)

        If SFin Then UpdateFlg = 1
        AllDELflg = 0

        '    ホーカス復帰
        Grid1.Item(c, r).Selected = True

        SetMousePtr(gintMOUSE_DEFAULT)
        Application.DoEvents()
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        Combo2.Visible = False
    End Sub

    Private Sub Combo2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.Tab
                'ダミー 何もしない
            Case System.Windows.Forms.Keys.Escape
                Combo2.SelectedIndex = c2K
                Grid1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Commits the band picked in Combo2 for a header column; the chosen index is stored as obiNo
    ''' of that period.
    ''' </summary>
    Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
        Dim r As Short
        Dim c As Short

        Combo2.Visible = False
        r = c2R
        c = c2C

        'ホーカス復帰
        Grid1.Item(c, r).Selected = True

        If Combo2.SelectedIndex = c2K Then Exit Sub

        SetMousePtr(gintMOUSE_HOURGLASS)

        If Combo2.SelectedIndex < 0 Then Combo2.SelectedIndex = 0
        ' The header shows the combo item's own text, which combSET built as either
        ' weekday-and-period or a band label depending on strOBIflg.
        Grid1.Item(c2C, c2R).Value = FandS.CMBGetItemString(Combo2, Combo2.SelectedIndex)
        basFileN.WorkNnTBL(workNenIndex).obiNo(c2C) = CShort(Combo2.SelectedIndex)
        If SFin Then UpdateFlg = 1
        AllDELflg = 0

        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' True when no selected cell lies below row 0; an empty selection also gives True because the
    ''' loop never runs.
    ''' </summary>
    Private Function IsGrdHeaderOnlySelected(wkdgv As DBDataGridView) As Boolean
        For Each cel In wkdgv.SelectedCells
            If cel.rowindex > 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' One handler for three buttons, told apart by Tag: 0 imports lessons from the timetable
    ''' definitions, 1 clears the whole day, 2 clears event periods and refills them with the day's
    ''' event name.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command1_0.Click, _Command1_1.Click, _Command1_2.Click
        Dim Index As Short = CShort(eventSender.Tag)
        Dim i, r2, c2 As Short
        Dim c1, c As Short
        Dim r1, r As Short
        Dim z As Short
        Dim JigenMatch(2), JigenChk(2) As Short
        Dim obiNum2(16) As Short
        Dim CLNEW As Short
        Dim ki As Short
        Dim KMNo As Short
        Dim KNUM As Short
        Dim k5 As Short
        Dim j As Short
        Dim RowPos As Short
        Dim ClassIdx As Short
        Dim TakeFlg As Short
        Dim ImportedFlg As Short
        Dim GridForUse As DBDataGridView
        Dim bc, bd As Short
        Dim wkdt As Date

        ' Works on the grid of the visible tab, so the selection rules below apply to lessons or
        ' to times accordingly.
        If TabJisseki.SelectedIndex = 0 Then
            GridForUse = Grid1
        Else
            GridForUse = DGV_Times
        End If
        ' An empty selection, the corner cell alone, or only header cells count as "everything",
        ' so the command then covers the whole day.
        If (GridForUse.SelectedCells.Count = 0 OrElse (GridForUse.Item(0, 0).Selected And GridForUse.SelectedCells.Count = 1)) OrElse IsGrdHeaderOnlySelected(GridForUse) Then
            GridForUse.SelectAll()
        End If

        Select Case Index
            Case 0

                '200611      New add for 休講 ハンドラ　教室と兼ねる
                AllDELflg = 0

                ImportedFlg = 0

                ' Band per period column. When the day has no band stored and strOBIflg is empty,
                ' the band comes from the weekday's timetable slot: 8 slots per day, so day index
                ' 3, column 2 reads gintobiNum(18); with no day index it is 0.
                For c = 1 To filedefine.gintHMAX
                    obiNum2(c) = basFileN.WorkNnTBL(workNenIndex).obiNo(c)  'Iｎｔnoでは臨時の帯特定が必要
                    If obiNum2(c) = 0 And strOBIflg = "" Then
                        If workNenKan(workNenIndex).intDayindex > 0 Then
                            obiNum2(c) = gintobiNum((workNenKan(workNenIndex).intDayindex - 1) * 8 + c)
                        Else
                            obiNum2(c) = 0
                        End If
                    End If
                Next

                SetMousePtr(gintMOUSE_HOURGLASS)

                ' Asks at most once per period kind, tracked in JigenChk. Kind 0 and event kinds
                ' ask; kind 1 is stored as 6, the Yes value of MsgBoxResult, so plain lesson
                ' periods always import.
                For c = 1 To filedefine.gintHMAX
                    'オーバレイ解除による定義
                    Select Case basFileN.workIJigen(c)
                        Case 0
                            'add 20100227
                            If JigenChk(0) = 0 Then
                                JigenMatch(0) = CShort(MsgBox("休業の時限に授業を取り込みますか？　はいで休業と授業の時限に取り込みます", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認"))
                                JigenChk(0) = 1
                            End If
                        Case 1
                            JigenMatch(1) = 6
                            'add 20100227
                        Case Else
                            If JigenChk(2) = 0 Then
                                JigenMatch(2) = CShort(MsgBox("行事の時限に授業を取り込みますか？　はいで行事と授業の時限に取り込みます", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "確認"))
                                JigenChk(2) = 1
                            End If
                    End Select
                Next

                ' The selection's rows and columns come from its first and last cells only. The
                ' Else (whole grid) is taken only when both of those are the same bottom-right
                ' cell, row ClassCount * 2 in column gintHMAX.
                If (GridForUse.SelectedCells(0).RowIndex <> GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex _
                    Or (GridForUse.SelectedCells(0).RowIndex = GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex _
                        And GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex <> basFileN.ClassCount * 2) _
                Or GridForUse.SelectedCells(0).ColumnIndex <> GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex _
                Or (GridForUse.SelectedCells(0).ColumnIndex = GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex _
                    And GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex <> filedefine.gintHMAX) _
                ) Or GridForUse.SelectedCells(0) Is GridForUse.Item(0, 0) Then
                    ' Orders the two ends so bc is at most bd and r1 at most r2, whichever end the
                    ' user started from.
                    If GridForUse.SelectedCells(0).ColumnIndex > GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex Then
                        bc = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex)
                        bd = CShort(GridForUse.SelectedCells(0).ColumnIndex)
                    Else
                        bc = CShort(GridForUse.SelectedCells(0).ColumnIndex)
                        bd = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex)
                    End If
                    If GridForUse.SelectedCells(0).RowIndex > GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex Then
                        r1 = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex)
                        r2 = CShort(GridForUse.SelectedCells(0).RowIndex)
                    Else
                        r1 = CShort(GridForUse.SelectedCells(0).RowIndex)
                        r2 = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex)
                    End If
                Else
                    bc = 1
                    bd = filedefine.gintHMAX
                    r1 = 1
                    r2 = CShort(GridForUse.RowCount - 1)
                End If

                ' Each selected cell is looked at on its own; its column is the period that may
                ' receive an import.
                For i = 0 To GridForUse.SelectedCells.Count - 1
                    j = GridForUse.SelectedCells(i).ColumnIndex
                    ' In this mode the selected row index is used directly as the KOMA entry, and
                    ' a cell qualifies only when that entry's period number maps to the band of
                    ' this column.
                    If filedefine.IDEFLG = 0 Then
                        k5 = CShort(GridForUse.SelectedCells(i).RowIndex)
                        KNUM = filedefine.KOMA(k5).intHnum
                        If obiNum2(j) = gintobiNum(KNUM) Then
                            TakeFlg = 1
                            CLNEW = j
                            ' Imports only into periods whose kind the user accepted above; kind 9
                            ' always imports, and kind 3 shares the event answer with kind 2.
                            If basFileN.workIJigen(CLNEW) = 0 And JigenMatch(0) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 1 And JigenMatch(1) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 2 And JigenMatch(2) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 3 And JigenMatch(2) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 9 Then
                                If TakeFlg = 1 Then

                                    ' The KOMA entry's class, teacher and lesson numbers are
                                    ' translated through strCNUM, strTNUM and strLNUM into this
                                    ' day's numbering; RowPos is that class's lesson row.
                                    c1 = basFileN.strCNUM(filedefine.KOMA(k5).intCnum)
                                    c2 = basFileN.strTNUM(filedefine.KOMA(k5).intTnum)
                                    r = basFileN.strLNUM(filedefine.KOMA(k5).intLnum)
                                    RowPos = CShort(c1 * 2 - 1)

                                    ' The class row must fall inside the selected rows widened to
                                    ' whole classes. With r1 = 4 and r2 = 5 the span is Int(1.5) *
                                    ' 2 + 1 = 3 up to Int(2) * 2 + 2 = 6, so classes 2 and 3.
                                    If RowPos <= Int((r1 - 1) / 2) * 2 + 1 And
                                       RowPos >= Int((r2 - 1) / 2) * 2 + 2 Or
                                       RowPos >= Int((r1 - 1) / 2) * 2 + 1 And
                                       RowPos <= Int((r2 - 1) / 2) * 2 + 2 Then
                                        '2020kme
                                        If filedefine.KOMA(k5).intType = 2 Or filedefine.KOMA(k5).intType = 3 Then
                                            ' For entry types 2 and 3 the hundreds part of intNum
                                            ' picks the strSLNUM, strSRNUM and strSTNUM entry:
                                            ' 1203 gives z = 12.
                                            z = CShort(Int(filedefine.KOMA(k5).intNum / 100))
                                            basFileN.WorkNnTBL(workNenIndex).CL(c1).CNUM = c1
                                            ' GintInputType 0 writes both lessons and times, 1
                                            ' only lessons, 2 only times. Times take the displayed
                                            ' date with the hour, minute and second of that
                                            ' weekday's standard period.
                                            If GintInputType = 0 OrElse GintInputType = 2 Then
                                                wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateFrom
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                                wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateTo
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                                ImportedFlg = 1
                                            End If

                                            If GintInputType = 0 OrElse GintInputType = 1 Then
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).Lnum(CLNEW) = strSLNUM(z)
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).Rnum(CLNEW) = strSRNUM(z)
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).Tnum(CLNEW) = strSTNUM(z)
                                            End If
                                            ImportedFlg = 1

                                        Else    'if 休講,行事教室Noの記録が必要なため、条件分割している
                                            basFileN.WorkNnTBL(workNenIndex).CL(c1).CNUM = c1
                                            If GintInputType = 0 OrElse GintInputType = 2 Then
                                                wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateFrom
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                                wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateTo
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                                ImportedFlg = 1
                                            End If
                                            ' Room number is written as 0 on this path, while the
                                            ' other path copies it from strSRNUM.
                                            If GintInputType = 0 OrElse GintInputType = 1 Then
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).Lnum(CLNEW) = r
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).Rnum(CLNEW) = 0
                                                basFileN.WorkNnTBL(workNenIndex).CL(c1).Tnum(CLNEW) = c2
                                                ImportedFlg = 1
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        End If

                    Else
                        ' Here the class comes from the grid row and the timetable slot from the
                        ' band. gintNumobi value 11 gives day Int(10 / 8) + 1 = 2 and period 10
                        ' Mod 8 + 1 = 3.
                        k5 = CShort(Int((GridForUse.SelectedCells(i).RowIndex - 1) / 2) + 1)
                        ki = CShort(Int((gintNumobi(obiNum2(j)) - 1) / 8) + 1)
                        KMNo = CShort((gintNumobi(obiNum2(j)) - 1) Mod 8 + 1)

                        TakeFlg = 1

                        ' ClassIdx starts at 0 on each click and is kept across cells; the
                        ' previous match is reused when its name still equals this row's class
                        ' name, otherwise the search restarts at 1.
                        If Not (ClassIdx < 定義.gintClass AndAlso ClassIdx > 0 AndAlso Trim(strCname(k5)) = Trim(定義.Class_Renamed(ClassIdx).strName)) Then
                            ClassIdx = 1
                        End If

                        ' Linear search by trimmed name; it stops at gintClass, so the test after
                        ' the loop decides whether a match was really found.
                        While (Trim(strCname(k5)) <> Trim(定義.Class_Renamed(ClassIdx).strName)) And ClassIdx < 定義.gintClass
                            ClassIdx = CShort(ClassIdx + 1)
                        End While

                        If Trim(strCname(k5)) = Trim(定義.Class_Renamed(ClassIdx).strName) Then
                            CLNEW = j
                            If basFileN.workIJigen(CLNEW) = 0 And JigenMatch(0) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 1 And JigenMatch(1) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 2 And JigenMatch(2) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 3 And JigenMatch(2) = 6 _
                            Or basFileN.workIJigen(CLNEW) = 9 Then
                                If TakeFlg = 1 Then
                                    ' Lesson number of the first entry in that class's day/period
                                    ' slot, or 0 when the slot has no entries.
                                    KNUM = If(Define2.InClass2020(ClassIdx).DDHH(ki)(KMNo).IntNumZero > 0, Define2.InClass2020(ClassIdx).DDHH(ki)(KMNo).IntNKJH_AR(1).intNum, 0)
                                    '2020kme
                                    If Define2.InClass2020(ClassIdx).DDHH(ki)(KMNo).IntNumZero > 0 AndAlso Define2.InClass2020(ClassIdx).DDHH(ki)(KMNo).IntNKJH_AR(1).intHOPT > 29 Then

                                        basFileN.WorkNnTBL(workNenIndex).CL(k5).CNUM = k5

                                        If GintInputType = 0 OrElse GintInputType = 2 Then
                                            wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateFrom
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                            wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateTo
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                            ImportedFlg = 1
                                        End If

                                        If GintInputType = 0 OrElse GintInputType = 1 Then
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).Lnum(CLNEW) = strSLNUM(KNUM)
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).Rnum(CLNEW) = strSRNUM(KNUM)
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).Tnum(CLNEW) = strSTNUM(KNUM)
                                            ImportedFlg = 1
                                        End If

                                    Else    '休講時
                                        basFileN.WorkNnTBL(workNenIndex).CL(k5).CNUM = k5
                                        If GintInputType = 0 OrElse GintInputType = 2 Then
                                            wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateFrom
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                            wkdt = basFileN.GDateTimeKihon(currentYOBI)(CLNEW).DateTo
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, wkdt.Hour, wkdt.Minute, wkdt.Second)
                                            ImportedFlg = 1
                                        End If
                                        If GintInputType = 0 OrElse GintInputType = 1 Then
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).Lnum(CLNEW) = strLNUM(定義.JUGYO(KNUM).CRLT(0).intL)
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).Rnum(CLNEW) = strRNUM(定義.JUGYO(KNUM).CRLT(0).intR)
                                            basFileN.WorkNnTBL(workNenIndex).CL(k5).Tnum(CLNEW) = strTNUM(定義.JUGYO(KNUM).CRLT(0).intT)
                                            ImportedFlg = 1
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If
                Next
                ' Rebuilds both grids from WorkNnTBL, since the loop above only wrote to the
                ' table.
                subGridDISP_J()
                If ImportedFlg = 0 Then
                    MsgBox("指定の時間割には、取り込む対象の授業がありませんでした", MsgBoxStyle.OkOnly, "対象授業無し")
                End If

                If SFin Then UpdateFlg = 1
                AllDELflg = 0

                SetMousePtr(gintMOUSE_DEFAULT)

            Case 1

                SetMousePtr(gintMOUSE_HOURGLASS)

                AllDELflg = 1
                ' Clears every period of every class regardless of the selection; c1 and c2 are
                ' reused here as column bounds.
                c1 = 1
                c2 = filedefine.gintHMAX
                r1 = 1
                r2 = CShort(GridForUse.RowCount - 1)

                For c = c1 To c2
                    ' With r2 = ClassCount * 2 this walks rows 1 to ClassCount * 2; odd rows clear
                    ' the lesson and even rows the teacher of class Int((r + 1) / 2).
                    For r = CShort(Int((r1 - 1) / 2) * 2 + 1) To CShort(Int((r2 - 1) / 2) * 2 + 2)
                        CLNEW = c
                        KNUM = CShort(Int((r + 1) / 2))

                        If r Mod 2 = 1 Then
                            If GintInputType = 0 OrElse GintInputType = 1 Then
                                basFileN.WorkNnTBL(workNenIndex).CL(KNUM).Lnum(CLNEW) = 0
                            End If
                            If GintInputType = 0 OrElse GintInputType = 2 Then
                                ' Cleared times become midnight of the shown day, which the time
                                ' grid shows as 00:00.
                                basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                                basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                            End If
                        Else
                            If GintInputType = 0 OrElse GintInputType = 1 Then
                                basFileN.WorkNnTBL(workNenIndex).CL(KNUM).Tnum(CLNEW) = 0
                            End If
                            If GintInputType = 0 OrElse GintInputType = 2 Then
                                basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                                basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                            End If
                        End If
                    Next
                Next
                subGridDISP_J()
                If SFin Then UpdateFlg = 1
                SetMousePtr(gintMOUSE_DEFAULT)
            Case 2

                SetMousePtr(gintMOUSE_HOURGLASS)

                ' Same selection bounds as the import; here bc and bd limit the columns cleared.
                If (GridForUse.SelectedCells(0).RowIndex <> GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex _
                    OrElse (GridForUse.SelectedCells(0).RowIndex = GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex _
                        AndAlso GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex <> basFileN.ClassCount * 2) _
                OrElse GridForUse.SelectedCells(0).ColumnIndex <> GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex _
                OrElse (GridForUse.SelectedCells(0).ColumnIndex = GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex _
                    AndAlso GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex <> filedefine.gintHMAX) _
                ) OrElse GridForUse.SelectedCells(0) Is GridForUse.Item(0, 0) Then
                    If GridForUse.SelectedCells(0).ColumnIndex > GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex Then
                        bc = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex)
                        bd = CShort(GridForUse.SelectedCells(0).ColumnIndex)
                    Else
                        bc = CShort(GridForUse.SelectedCells(0).ColumnIndex)
                        bd = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).ColumnIndex)
                    End If
                    If GridForUse.SelectedCells(0).RowIndex > GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex Then
                        r1 = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex)
                        r2 = CShort(GridForUse.SelectedCells(0).RowIndex)
                    Else
                        r1 = CShort(GridForUse.SelectedCells(0).RowIndex)
                        r2 = CShort(GridForUse.SelectedCells(GridForUse.SelectedCells.Count - 1).RowIndex)
                    End If
                Else
                    bc = 1
                    bd = filedefine.gintHMAX
                    r1 = 1
                    r2 = CShort(GridForUse.RowCount - 1)
                End If

                For c = bc To bd
                    ' Only event-kind periods (2 or 3) are cleared; other columns in the selection
                    ' keep their lessons.
                    If basFileN.workIJigen(c) = 2 Or basFileN.workIJigen(c) = 3 Then
                        For r = CShort(Int((r1 - 1) / 2) * 2 + 1) To CShort(Int((r2 - 1) / 2) * 2 + 2)
                            CLNEW = c
                            KNUM = CShort(Int((r + 1) / 2))
                            If r Mod 2 = 1 Then
                                If GintInputType = 0 OrElse GintInputType = 1 Then
                                    basFileN.WorkNnTBL(workNenIndex).CL(KNUM).Lnum(CLNEW) = 0
                                End If
                                If GintInputType = 0 OrElse GintInputType = 2 Then
                                    basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                                    basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                                End If
                            Else
                                If GintInputType = 0 OrElse GintInputType = 1 Then
                                    basFileN.WorkNnTBL(workNenIndex).CL(KNUM).Tnum(CLNEW) = 0
                                End If
                                If GintInputType = 0 OrElse GintInputType = 2 Then
                                    basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                                    basFileN.WorkNnTBL(workNenIndex).CL(KNUM).DateJigenFromTo(CLNEW).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                                End If
                            End If
                        Next
                    End If
                Next
                ' Refills the lesson rows just emptied with the day's event name over the same
                ' rectangle.
                gyojiSET(bc, bd, r1, r2)
                subGridDISP_J()
                If SFin Then UpdateFlg = 1

                SetMousePtr(gintMOUSE_DEFAULT)

        End Select
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_0.Click, _Command2_1.Click
        Dim c As Short
        Dim Index As Short = CShort(eventSender.Tag)

        Select Case Index
            Case 0
                ' Steps each used band up by one, wrapping past obiMAX back to 1: with obiMAX 5,
                ' band 5 becomes 1. Periods with band 0 stay unassigned.
                For c = 1 To filedefine.gintHMAX
                    If basFileN.WorkNnTBL(workNenIndex).obiNo(c) <> 0 Then
                        basFileN.WorkNnTBL(workNenIndex).obiNo(c) = CShort(basFileN.WorkNnTBL(workNenIndex).obiNo(c) + 1)
                        If basFileN.WorkNnTBL(workNenIndex).obiNo(c) > basFileN.obiMAX Then basFileN.WorkNnTBL(workNenIndex).obiNo(c) = 1
                        ' obiNo(0) ends as the value of the last period shifted; ComCal_Click
                        ' continues numbering from it on later days.
                        basFileN.WorkNnTBL(workNenIndex).obiNo(0) = basFileN.WorkNnTBL(workNenIndex).obiNo(c)
                        Grid1.Item(c, 0).Value = "　帯 " & Trim(CStr(Val(CStr(basFileN.WorkNnTBL(workNenIndex).obiNo(c))))) & " 番"
                    End If
                Next

            Case 1
                ' Steps each used band down by one, wrapping from 0 to obiMAX: band 1 becomes 5
                ' when obiMAX is 5.
                For c = 1 To filedefine.gintHMAX
                    If basFileN.WorkNnTBL(workNenIndex).obiNo(c) <> 0 Then
                        basFileN.WorkNnTBL(workNenIndex).obiNo(c) = CShort(basFileN.WorkNnTBL(workNenIndex).obiNo(c) - 1)
                        If basFileN.WorkNnTBL(workNenIndex).obiNo(c) < 1 Then basFileN.WorkNnTBL(workNenIndex).obiNo(c) = basFileN.obiMAX
                        basFileN.WorkNnTBL(workNenIndex).obiNo(0) = basFileN.WorkNnTBL(workNenIndex).obiNo(c)
                        Grid1.Item(c, 0).Value = "　帯 " & Trim(CStr(Val(CStr(basFileN.WorkNnTBL(workNenIndex).obiNo(c))))) & " 番"
                    End If
                Next

        End Select
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub

    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
        Dim Index As Short = CShort(eventSender.Tag)

        Select Case Index
            Case 0
                ' Setting 1 before closing makes frmCalChilSet2_FormClosing save, when UpdateFlg
                ' shows changes, without asking.
                endType = 1

                Me.Close()

            Case 1
                ' Cancel asks only when there are changes; endType 2 then makes the closing
                ' handler discard them.
                If UpdateFlg = 1 Then
                    If MsgBox("行事や時間割の入力や変更を取りやめますか？", MsgBoxStyle.YesNo, "確認") = MsgBoxResult.Yes Then
                        endType = 2
                        Me.Close()
                    End If
                Else
                    endType = 2
                    Me.Close()
                End If

            Case 2
                fileout.subHELPOpen(Me, "html/20075mpc.htm")
        End Select
    End Sub

    ''' <summary>
    ''' Sizes the form to the period count, loads settings and lists, shows the day, then stamps the
    ''' date fields.
    ''' </summary>
    Private Sub frmCalChilSet2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        CenterToParent()

        UpdateFlg = 0
        AllDELflg = 1
        endType = 0
        Me.Text = workDaysetcap & "の授業を記録"

        ' Sizes are scaled by GSngSysFntHRatio to follow the system font.
        Me.Height = CInt(453.3333333333333 / GSngSysFntHRatio)

        Dim Tempsng As Short = CShort(1330 * filedefine.gintHMAX)

        ' Width grows with the period count: 6 periods give 7980, so width 2 / 30 * 7980 = 532
        ' before scaling; 5 periods give 6650, below 6855, so the fixed 457 is used.
        If Tempsng < 6855 Then
            Me.Width = CInt(457.0 / GSngSysFntHRatio)
        Else
            Me.Width = CInt(2.0 / 30 * Tempsng / GSngSysFntHRatio)
        End If

        ' 21 units per period plus a margin, matching the box spacing subCalSDISP draws.
        picDaySet.Width = CInt((12 + 21 * filedefine.gintHMAX) / GSngSysFntHRatio)
        picDaySet.Height = CInt(23 / GSngSysFntHRatio)

        basFileN.GetRegJisseki()

        ' SFin is still False here, so checking a radio does not write the setting back.
        Select Case GintInputType
            Case 0
                RadioBEnterType0.Checked = True
            Case 1
                RadioBEnterType1.Checked = True
            Case 2
                RadioBEnterType2.Checked = True
        End Select

        CenterToParent()
        ' Combo lists must exist before ReDisp and the cell handlers look up names by index.
        combSET()

        ReDisp()
        ' These date fields are assigned here and again when the day changes. Import and delete stamp every time they write
        ' with this date.
        SetCurrentDay()
        ' Mouse back and forward buttons anywhere on the form go to XButton_Click.
        FandS.MouseUpComplete(Me, New MouseEventHandler(AddressOf XButton_Click))
        Grid1.Focus()
    End Sub

    Private Sub XButton_Click(sender As Object, e As MouseEventArgs)
        ' Focusing the button first takes focus from any open combo or time picker so its Leave
        ' commits; then the previous or next day is shown.
        If e.Button = MouseButtons.XButton1 Then
            _ComCal_0.Focus()
            ComCal_Click(_ComCal_0, New EventArgs)
        ElseIf e.Button = MouseButtons.XButton2 Then
            _ComCal_1.Focus()
            ComCal_Click(_ComCal_1, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Refills every control from the current day's tables. SFin is False for the whole refill so
    ''' that events raised by filling do not count as edits.
    ''' </summary>
    Private Sub ReDisp()
        SFin = False

        Grid1.ClearSelection()

        Me.Text = workDaysetcap & "の授業を記録"

        ' The band shift buttons only make sense when band numbers are shown instead of weekday
        ' periods.
        If strOBIflg = "" Then
            _Command2_0.Visible = False
            _Command2_1.Visible = False
        Else
            _Command2_0.Visible = True
            _Command2_1.Visible = True
        End If

        Me._Label4_0.Text = basFileN.WorkNnTBL(workNenIndex).JikanFile
        Me._Label4_1.Text = gstrJikanFile

        subCalSDISP()

        subGridDISP_J()
        ' The event refill button is shown only on days whose overall kind is 2 or 3.
        If basFileN.workNenKan(workNenIndex).intJigen(0) = 2 Or basFileN.workNenKan(workNenIndex).intJigen(0) = 3 Then
            _Command1_2.Visible = True
        Else
            _Command1_2.Visible = False
        End If

        txtGyoji.Text = Trim(New String(basFileN.workNenKan(workNenIndex).strMemo))
        txtGyoji1.Text = Trim(New String(basFileN.workNenKan(workNenIndex).strGyoji))

        ' ntype 0 and 10 map to the first entry, 1 to 9 to entry 10 - ntype, so ntype 3 shows
        ' entry 7; the type combo handler applies the inverse.
        Select Case basFileN.workNenKan(workNenIndex).ntype
            Case 0, 10
                ComboB_JissekiNtype.SelectedIndex = 0
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                ComboB_JissekiNtype.SelectedIndex = 10 - basFileN.workNenKan(workNenIndex).ntype
        End Select
        SFin = True
    End Sub

    ''' <summary>
    ''' Runs both on real closing and when ComCal_Click calls it directly with endType 0 before
    ''' leaving a day. It may ask, then copies WorkNnTBL into ActualRecords only when endType ends
    ''' as 1 and UpdateFlg is 1.
    ''' </summary>
    Private Sub frmCalChilSet2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim e1, e2 As Short

        ' Only a close without a button choice asks. Cancel sets eventArgs.Cancel and leaves res
        ' as Cancel for ComCal_Click.
        If endType = 0 And UpdateFlg = 1 Then
            res = CShort(MsgBox("設定内容を保存しますか？", MsgBoxStyle.YesNoCancel, "確認"))
            Select Case res
                Case Microsoft.VisualBasic.MsgBoxResult.Yes
                    endType = 1
                Case Microsoft.VisualBasic.MsgBoxResult.No
                    endType = 2
                Case Microsoft.VisualBasic.MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If

        If endType = 2 Or endType = 0 Then Exit Sub

        SetMousePtr(gintMOUSE_HOURGLASS)

        ' gintUpdateFlg tells the rest of the program that the year data changed.
        If UpdateFlg = 1 Then
            gintUpdateFlg = 1
            '          *** 全削除は行といっしょに帯の指定も消す必要がある。
            basFileN.WorkNnTBL(workNenIndex).JikanFile = gstrJikanFile

            ' A save after "delete all" with no later edit empties every class row, all band
            ' numbers and the timetable link, and sets CLMAX to 0 so the grids rebuild classes
            ' from scratch.
            If AllDELflg = 1 Then
                For e1 = 1 To basFileN.WorkNnTBL(workNenIndex).CLMAX
                    For e2 = 1 To filedefine.gintHMAX
                        basFileN.WorkNnTBL(workNenIndex).CL(e1).CNUM = 0
                        basFileN.WorkNnTBL(workNenIndex).CL(e1).Tnum(e2) = 0
                        basFileN.WorkNnTBL(workNenIndex).CL(e1).Lnum(e2) = 0
                        basFileN.WorkNnTBL(workNenIndex).CL(e1).Rnum(e2) = 0

                        basFileN.WorkNnTBL(workNenIndex).CL(e1).DateJigenFromTo(e2).DateFrom = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                        basFileN.WorkNnTBL(workNenIndex).CL(e1).DateJigenFromTo(e2).DateTo = New DateTime(currentYear, currentMonthNum, currentDay, 0, 0, 0)
                    Next
                Next
                For e2 = 0 To filedefine.gintHMAX
                    basFileN.WorkNnTBL(workNenIndex).obiNo(e2) = 0
                Next
                basFileN.WorkNnTBL(workNenIndex).CLMAX = 0
                basFileN.WorkNnTBL(workNenIndex).JikanFile = "" '教室時限表特定
            Else
                ' Otherwise obiNo(0) takes the band of the highest period that has one, so later
                ' days continue numbering from it.
                For e2 = filedefine.gintHMAX To 1 Step -1
                    If basFileN.WorkNnTBL(workNenIndex).obiNo(e2) > 0 Then
                        basFileN.WorkNnTBL(workNenIndex).obiNo(0) = basFileN.WorkNnTBL(workNenIndex).obiNo(e2)
                        Exit For
                    End If
                Next
            End If

            ' ActualRecords gets a clone, so later edits to the working copy do not reach it until
            ' the next save.
            basFileN.ActualRecords(workNenIndex) = basFileN.WorkNnTBL(workNenIndex).Clone(basFileN.WorkNnTBL(workNenIndex))

            basFileN.workNenKan(workNenIndex).strMemo = CType(Trim(txtGyoji.Text), Char())

        End If

        SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' Builds DGV_Times with the same shape as Grid1: one header row, two rows per class (start
    ''' time then end time) and one column per period.
    ''' </summary>
    Private Sub subGridDISP_TIME()
        Dim c1, c2, c As Short
        Dim ck As Short
        DGV_Times.RowTemplate.Height = CInt(15 / GSngSysFntHRatio)
        DGV_Times.ColumnCount = filedefine.gintHMAX + 1

        For c = 0 To filedefine.gintHMAX
            DGV_Times.Columns.Item(c).Width = CInt(70 / GSngSysFntHRatio)
        Next c

        ck = 0
        ' CLMAX 0 means a fresh record: every class gets its default name and CNUM. Otherwise
        ' classes already in the record keep the name of their stored CNUM and only new ones get
        ' defaults.
        If basFileN.WorkNnTBL(workNenIndex).CLMAX = 0 Then
            DGV_Times.RowCount = basFileN.ClassCount * 2 + 1
            basFileN.WorkNnTBL(workNenIndex).CLMAX = basFileN.ClassCount
        ElseIf basFileN.WorkNnTBL(workNenIndex).CLMAX < basFileN.ClassCount Then
            DGV_Times.RowCount = basFileN.ClassCount * 2 + 1
            ck = 1
        Else
            DGV_Times.RowCount = basFileN.ClassCount * 2 + 1
            ck = 1
        End If
        DGV_Times.Rows.Item(0).Frozen = True
        DGV_Times.Columns.Item(0).Frozen = True
        DGV_Times.Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
        For c1 = 1 To filedefine.gintHMAX
            DGV_Times.Columns.Item(c1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
            ' Without band numbers the header shows the weekday's first character and the period
            ' of the column's band, or just the period when no band is set.
            If strOBIflg = "" Then
                If basFileN.WorkNnTBL(workNenIndex).obiNo(c1) > 0 Then
                    DGV_Times.Item(c1, 0).Value = Microsoft.VisualBasic.Left(fileout.FunstrYobi(gintNumobi(basFileN.WorkNnTBL(workNenIndex).obiNo(c1))), 1) & fileout.FunstrJigen(gintNumobi(basFileN.WorkNnTBL(workNenIndex).obiNo(c1)))
                Else
                    DGV_Times.Item(c1, 0).Value = " " & fileout.FunstrJigen(c1)
                End If
            Else
                If basFileN.WorkNnTBL(workNenIndex).obiNo(c1) > 0 Then
                    DGV_Times.Item(c1, 0).Value = "　帯 " & Trim(CStr(Val(CStr(basFileN.WorkNnTBL(workNenIndex).obiNo(c1))))) & " 番"

                Else
                    DGV_Times.Item(c1, 0).Value = ""
                End If
            End If
        Next c1
        For c2 = 1 To basFileN.ClassCount
            If ck = 1 Then
                If basFileN.WorkNnTBL(workNenIndex).CLMAX < c2 Then
                    DGV_Times.Item(0, c2 * 2 - 1).Value = strCname(c2)
                    basFileN.WorkNnTBL(workNenIndex).CL(c2).CNUM = c2
                Else
                    DGV_Times.Item(0, c2 * 2 - 1).Value = strCname(basFileN.WorkNnTBL(workNenIndex).CL(c2).CNUM)
                End If
            Else
                DGV_Times.Item(0, c2 * 2 - 1).Value = strCname(c2)
                basFileN.WorkNnTBL(workNenIndex).CL(c2).CNUM = c2
            End If
            DGV_Times.Item(0, c2 * 2).Value = ""
        Next
        For c2 = 1 To basFileN.WorkNnTBL(workNenIndex).CLMAX
            For c1 = 1 To filedefine.gintHMAX
                ' Times show as HH:mm, so both midnight and Date.MinValue appear as 00:00.
                DGV_Times.Item(c1, c2 * 2 - 1).Value = basFileN.WorkNnTBL(workNenIndex).CL(c2).DateJigenFromTo(c1).DateFrom.ToString("HH:mm")
            Next
            For c1 = 1 To filedefine.gintHMAX
                DGV_Times.Item(c1, c2 * 2).Value = basFileN.WorkNnTBL(workNenIndex).CL(c2).DateJigenFromTo(c1).DateTo.ToString("HH:mm")
            Next
        Next

        ' The record is sized to the current class count, whether it held more or fewer classes.
        basFileN.WorkNnTBL(workNenIndex).CLMAX = basFileN.ClassCount


    End Sub
    '*****************************
    Private Sub subGridDISP_J()
        Dim c1, c2, c As Short
        Dim ck As Short

        Grid1.RowTemplate.Height = CInt(15 / GSngSysFntHRatio)
        Grid1.ColumnCount = filedefine.gintHMAX + 1

        For c = 0 To filedefine.gintHMAX
            Grid1.Columns.Item(c).Width = CInt(70 / GSngSysFntHRatio)
        Next c

        ck = 0
        ' Same class-row rules as subGridDISP_TIME; because CLMAX is set to ClassCount below, the
        ' time grid built next always takes the stored-CNUM path.
        If basFileN.WorkNnTBL(workNenIndex).CLMAX = 0 Then
            Grid1.RowCount = basFileN.ClassCount * 2 + 1
            basFileN.WorkNnTBL(workNenIndex).CLMAX = basFileN.ClassCount
        ElseIf basFileN.WorkNnTBL(workNenIndex).CLMAX < basFileN.ClassCount Then
            Grid1.RowCount = basFileN.ClassCount * 2 + 1
            ck = 1
        Else
            Grid1.RowCount = basFileN.ClassCount * 2 + 1
            ck = 1
        End If
        Grid1.Rows.Item(0).Frozen = True
        Grid1.Columns.Item(0).Frozen = True
        Grid1.Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
        For c1 = 1 To filedefine.gintHMAX
            Grid1.Columns.Item(c1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
            If strOBIflg = "" Then
                If basFileN.WorkNnTBL(workNenIndex).obiNo(c1) > 0 Then
                    Grid1.Item(c1, 0).Value = Microsoft.VisualBasic.Left(fileout.FunstrYobi(gintNumobi(basFileN.WorkNnTBL(workNenIndex).obiNo(c1))), 1) & fileout.FunstrJigen(gintNumobi(basFileN.WorkNnTBL(workNenIndex).obiNo(c1)))
                Else
                    Grid1.Item(c1, 0).Value = " " & fileout.FunstrJigen(c1)
                End If
            Else
                If basFileN.WorkNnTBL(workNenIndex).obiNo(c1) > 0 Then
                    Grid1.Item(c1, 0).Value = "　帯 " & Trim(CStr(Val(CStr(basFileN.WorkNnTBL(workNenIndex).obiNo(c1))))) & " 番"

                Else
                    Grid1.Item(c1, 0).Value = ""
                End If
            End If
        Next c1
        For c2 = 1 To basFileN.ClassCount
            If ck = 1 Then
                If basFileN.WorkNnTBL(workNenIndex).CLMAX < c2 Then
                    Grid1.Item(0, c2 * 2 - 1).Value = strCname(c2)
                    basFileN.WorkNnTBL(workNenIndex).CL(c2).CNUM = c2
                Else
                    Grid1.Item(0, c2 * 2 - 1).Value = strCname(basFileN.WorkNnTBL(workNenIndex).CL(c2).CNUM)
                End If
            Else
                Grid1.Item(0, c2 * 2 - 1).Value = strCname(c2)
                basFileN.WorkNnTBL(workNenIndex).CL(c2).CNUM = c2
            End If
            Grid1.Item(0, c2 * 2).Value = ""
        Next
        For c2 = 1 To basFileN.WorkNnTBL(workNenIndex).CLMAX
            For c1 = 1 To filedefine.gintHMAX
                If basFileN.WorkNnTBL(workNenIndex).CL(c2).Lnum(c1) > 0 Then
                    Grid1.Item(c1, c2 * 2 - 1).Value = basFileN.strLname(basFileN.WorkNnTBL(workNenIndex).CL(c2).Lnum(c1))
                Else
                    'カラに
                    Grid1.Item(c1, c2 * 2 - 1).Value = ""
                End If
            Next
            For c1 = 1 To filedefine.gintHMAX
                If basFileN.WorkNnTBL(workNenIndex).CL(c2).Tnum(c1) > 0 Then
                    Grid1.Item(c1, c2 * 2).Value = basFileN.strTname(basFileN.WorkNnTBL(workNenIndex).CL(c2).Tnum(c1))
                Else
                    Grid1.Item(c1, c2 * 2).Value = ""
                End If
            Next
        Next

        basFileN.WorkNnTBL(workNenIndex).CLMAX = basFileN.ClassCount

        ' Rebuilding both grids together keeps their rows and columns matched, which the delete
        ' and double-click handlers of DGV_Times rely on.
        subGridDISP_TIME()

    End Sub
    ''' <summary>
    ''' Shows the previous (Tag 0) or next (Tag 1) day. The closing handler is called first so
    ''' unsaved edits can be saved or the move cancelled.
    ''' </summary>
    Private Sub ComCal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComCal_0.Click, _ComCal_1.Click
        Dim m, d As Short
        Dim bc2 As String
        Dim Index As Short = CInt(eventSender.Tag)

        endType = 0

        Call frmCalChilSet2_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.None, False))
        If res = Microsoft.VisualBasic.MsgBoxResult.Cancel Then
            Exit Sub
        End If

        Me.SuspendLayout()

        Select Case Index
            Case 0
                ' Day indices run 1 to 365; a 366th entry is used only when its day number is
                ' nonzero.
                If workNenIndex > 1 Then
                    workNenIndex = CShort(workNenIndex - 1)
                End If

            Case 1
                If workNenIndex < 365 Then
                    workNenIndex = CShort(workNenIndex + 1)
                ElseIf workNenIndex = 365 Then
                    If workNenKan(366).intNiti <> 0 Then
                        workNenIndex = CShort(workNenIndex + 1)
                    End If
                End If
        End Select

        ' intYOBI 0 is Monday through 6 for Sunday; any other value gives a blank suffix.
        Select Case workNenKan(workNenIndex).intYOBI
            Case 0
                bc2 = "（月）"
            Case 1
                bc2 = "（火）"
            Case 2
                bc2 = "（水）"
            Case 3
                bc2 = "（木）"
            Case 4
                bc2 = "（金）"
            Case 5
                bc2 = "（土）"
            Case 6
                bc2 = "（日）"
            Case Else
                bc2 = "   "
        End Select
        '新たに表示制御項目が加わった為、セレクテッドナビの初期値を表示する。
        basFileN.WorkNnTBL(workNenIndex) = basFileN.ActualRecords(workNenIndex).Clone(basFileN.ActualRecords(workNenIndex))

        '20191030
        If strOBIflg <> "" And basFileN.ActualRecords(workNenIndex).obiNo(0) = 0 Then
            d = 0
            For m = workNenIndex To 1 Step -1
                d = basFileN.ActualRecords(m).obiNo(0)
                If d > 0 Then m = 0
            Next
            ' Periods with a timetable band get consecutive numbers wrapping past obiMAX: after
            ' band 4 with obiMAX 5, three such periods get 5, 1, 2 and obiNo(0) becomes 2.
            For m = 1 To filedefine.gintHMAX
                If workNenKan(workNenIndex).intDayindex > 0 Then
                    If gintobiNum((workNenKan(workNenIndex).intDayindex - 1) * 8 + m) > 0 Then
                        d = CShort(d + 1)
                        If d > basFileN.obiMAX Then d = 1
                        basFileN.WorkNnTBL(workNenIndex).obiNo(m) = d
                    End If
                Else
                    basFileN.WorkNnTBL(workNenIndex).obiNo(m) = 0
                End If
            Next
            basFileN.WorkNnTBL(workNenIndex).obiNo(0) = d
        End If

        '20091228追加
        ReDim basFileN.workIJigen(8)
        For m = 0 To 8
            basFileN.workIJigen(m) = basFileN.workNenKan(workNenIndex).intJigen(m)
        Next m

        ' Title text is the month label plus "/day " and the weekday, day 5 giving "/5 ".
        basFileN.workDaysetcap = basFileN.gstrNENGETU(workNenKan(workNenIndex).intNenGetu) & Format(workNenKan(workNenIndex).intNiti, "\/#0 ") & bc2

        ' A freshly loaded day starts unchanged and with AllDELflg set, matching Load.
        UpdateFlg = 0
        AllDELflg = 1
        endType = 0

        ' Date fields must match the new day before ReDisp and any later import or delete.
        SetCurrentDay()

        ReDisp()

        Me.ResumeLayout(True)
    End Sub

    ''' <summary>The date fields of the day shown (workNenIndex), which import and delete stamp.</summary>
    Private Sub SetCurrentDay()
        ' Month index picks both month number and year, so a day in the next calendar year gets
        ' the right year. Weekday + 1 turns Monday 0 into 1.
        currentDay = workNenKan(workNenIndex).intNiti
        currentMonthIndex = workNenKan(workNenIndex).intNenGetu
        currentMonthNum = gintGETU(currentMonthIndex)
        currentYear = gintNEN(currentMonthIndex)
        currentYOBI = workNenKan(workNenIndex).intYOBI + 1
    End Sub

    ''' <summary>
    ''' Fills the three floating combos so that an item's index equals the lesson, teacher or band
    ''' number it stands for; index 0 is the unassigned entry in each.
    ''' </summary>
    Private Sub combSET()
        Dim c, nn As Short
        Combo0.Enabled = False
        Combo1.Enabled = False
        Combo2.Enabled = False
        Combo0.Visible = False
        Combo1.Visible = False
        Combo2.Visible = False

        Combo0.Items.Clear()

        Combo0.Items.Insert(0, "休業")
        For c = 1 To basFileN.LessonColumnMax
            Combo0.Items.Insert(c, basFileN.strLname(c))
        Next
        'ADD 20101107 "既定の行事"(Grid＝行事帯を特定)を分類リストに登録
        Dim X1 = (workNenKan(workNenIndex).intJigen(0) = 2 AndAlso Array.FindIndex(basFileN.strLname, Function(StrL) StrL = Trim(CStr(workNenKan(workNenIndex).strGyoji))) < 0)
        ' On event days (kind 2 or 3) the event name is added to the lesson list when missing,
        ' becoming the next lesson number so it can be chosen like any lesson.
        X1 = X1 Or (workNenKan(workNenIndex).intJigen(0) = 3 AndAlso Array.FindIndex(basFileN.strLname, Function(StrL) StrL = Trim(CStr(workNenKan(workNenIndex).strGyoji))) < 0)
        If X1 Then
            ' After the loop c equals LessonColumnMax + 1, so the combo index matches the new
            ' lesson number.
            Combo0.Items.Insert(c, Trim(CStr(workNenKan(workNenIndex).strGyoji)))
            ReDim Preserve basFileN.strLname(basFileN.LessonColumnMax + 2)
            basFileN.strLname((basFileN.LessonColumnMax + 1)) = Trim(CStr(workNenKan(workNenIndex).strGyoji))
            basFileN.LessonColumnMax = CShort(basFileN.LessonColumnMax + 1)
        End If

        Combo1.Items.Clear()
        Combo1.Items.Insert(0, "休業")


        For c = 1 To basFileN.TeacherCount
            Combo1.Items.Insert(c, basFileN.strTname(c))
        Next

        Combo2.Items.Clear()
        ' Combo2 items follow the header style of the grids: weekday-and-period per band without
        ' strOBIflg, band labels with it.
        If strOBIflg = "" Then
            Combo2.Items.Insert(0, "指定解除")
            For c = 1 To obiMAX
                nn = gintNumobi(c)
                Combo2.Items.Insert(c, fileout.FunstrYobi(nn) & fileout.FunstrJigen(nn))
            Next
        Else
            Combo2.Items.Insert(0, "休業")
            For c = 1 To obiMAX
                Combo2.Items.Insert(c, "　帯 " & Trim(CStr(Val(CStr(c)))) & " 番")
            Next
        End If
        Combo0.Enabled = True
        Combo1.Enabled = True
        Combo2.Enabled = True


    End Sub
    '***************************************************************************************
    Private Sub gyojiSET(Ca As Short, Cb As Short, Ra As Short, Rb As Short)
        Dim C, R, CL As Short
        Dim r1 As String
        're r1	 行事の名称
        're Ca	 列の左　
        're Ra	 行の上
        're Cb	 列の右
        're Rb	 行の下
        r1 = Trim(New String(workNenKan(workNenIndex).strGyoji))
        ' A blank event name falls back to a fixed default label, so the name always has a lesson
        ' number.
        If r1 = "" Then r1 = "行事"

        Dim CLS As Short

        ' Looks up the name's lesson number; when absent it is appended, growing LessonColumnMax
        ' and strLname by one.
        For C = 1 To basFileN.LessonColumnMax
            If basFileN.strLname(C) = r1 Then
                CLS = C
                Exit For
            End If
        Next C

        '存在しないなら登録

        If CLS = 0 Then
            CLS = CShort(basFileN.LessonColumnMax + 1)
            basFileN.LessonColumnMax = CShort(basFileN.LessonColumnMax + 1)
            ReDim Preserve basFileN.strLname(CLS)
            basFileN.strLname(CLS) = r1
        End If

        For C = Ca To Cb
            If basFileN.workIJigen(C) = 2 Or basFileN.workIJigen(C) = 3 Then

                ' Ra = Rb = 4 gives rows 3 to 4, class 2 only.
                For R = CShort(Int((Ra - 1) / 2) * 2 + 1) To CShort(Int((Rb - 1) / 2) * 2 + 2)
                    CL = CShort(Int((R + 1) / 2))

                    'R は奇数なら CL 列 Line 欄、偶数なら Teatcher 欄に入れる
                    If R Mod 2 = 1 Then
                        If basFileN.WorkNnTBL(workNenIndex).CL(CL).Lnum(C) = 0 Then  '追加行は 0 を画面クリア対象とする
                            Grid1.Item(C, R).Value = r1
                            basFileN.WorkNnTBL(workNenIndex).CL(CL).Lnum(C) = CLS
                            basFileN.WorkNnTBL(workNenIndex).CL(CL).CNUM = CL
                            If SFin Then UpdateFlg = 1
                            AllDELflg = 0
                        Else
                            ' A filled cell keeps its lesson; only the display is refreshed from
                            ' the table.
                            Grid1.Item(C, R).Value = basFileN.strLname(basFileN.WorkNnTBL(workNenIndex).CL(CL).Lnum(C))
                        End If
                    End If
                Next
            End If
        Next C
    End Sub
    ''' <summary>
    ''' Draws the period strip: one small box per period, red for kind 0, aqua for kind 1 and yellow
    ''' for any other kind, with the period number above it.
    ''' </summary>
    Private Sub subCalSDISP()
        Dim c As Short
        Dim g As Graphics
        Dim b As Brush

        ' A new bitmap replaces the old one before the old one is disposed, so the picture box
        ' never holds a disposed image.
        Dim oldImg As Image = picDaySet.Image
        picDaySet.Image = New Bitmap(picDaySet.Width, picDaySet.Height)
        If oldImg IsNot Nothing Then oldImg.Dispose()

        g = Graphics.FromImage(picDaySet.Image)
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        For c = 1 To filedefine.gintHMAX
            Select Case basFileN.workIJigen(c)
                Case 0
                    b = Brushes.Red
                Case 1
                    b = Brushes.Aqua
                Case Else
                    b = Brushes.Yellow
            End Select
            ' Boxes are 21 units apart: period 2 has its box at x = 24 and its number at x = 27,
            ' before scaling.
            g.FillRectangle(b, ((c - 1) * 21 + 3) / GSngSysFntHRatio, 10 / GSngSysFntHRatio, 15 / GSngSysFntHRatio, 8 / GSngSysFntHRatio)
            PSTRMaker((c * 21 - 15) / GSngSysFntHRatio, 1 / GSngSysFntHRatio, c.ToString(), picDaySet.Font, picDaySet.ForeColor, g)
        Next

        g.Dispose()
        picDaySet.Refresh()
        Call System.GC.Collect()

    End Sub
    '*****************************************************************************************
    Private Sub Grid1_CellMouseDoubleClick(sender As Object, eventArgs As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseDoubleClick
        Static bi As Short
        Dim CO As Short
        Dim c, R As Short
        Dim k As Short
        Dim r1 As String
        Dim WCd As Rectangle

        If eventArgs.Button = MouseButtons.Left Then
            R = CShort(eventArgs.RowIndex)
            c = CShort(eventArgs.ColumnIndex)

            ' Headers are deselected so a later delete or command on "all" never touches them; a
            ' second corner double-click does nothing.
            If R = 0 And c = 0 And Not Grid1.AreAllCellsSelected(False) Then
                Grid1.SelectAll()
                For k = 0 To Grid1.ColumnCount - 1
                    Grid1.Item(k, 0).Selected = False
                Next
                For k = 0 To Grid1.RowCount - 1
                    Grid1.Item(0, k).Selected = False
                Next
                Exit Sub
            End If
            If R = 0 And c = 0 Then Exit Sub

            WCd = Grid1.GetCellDisplayRectangle(c, R, True)
            CO = CShort(Int((R + 1) / 2))

            If c = 0 AndAlso R > 0 Then
                Dim FromToDtwk As New FrmKihonDateTime
                ' WRKTime(1) is the class's own times array; the dialog gets a clone as the
                ' working copy, and after it closes a clone of WRKTime(1) is stored back in the
                ' record.
                FromToDtwk.wkKihonTime = New FromToDateTime(1)() {}
                Dim WRKTime(1)() As FromToDateTime
                WRKTime(1) = basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((R + 1) / 2))).DateJigenFromTo
                FromToDtwk.wkREFTime = WRKTime
                FromToDtwk.wkInt_Youbi = workNenKan(workNenIndex).intYOBI
                FromToDtwk.wkSTRcurrentDate = gstrNENGETU(workNenKan(workNenIndex).intNenGetu) & Format(workNenKan(workNenIndex).intNiti, "\/#0 ")
                FromToDtwk.wkKihonTime(1) = CType(WRKTime(1).Clone, FromToDateTime())

                FromToDtwk.ShowDialog(Me)

                basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((R + 1) / 2))).DateJigenFromTo = CType(WRKTime(1).Clone, FromToDateTime())

                ' The day counts as changed whenever the dialog has been shown, even with SFin
                ' False.
                UpdateFlg = 1
                AllDELflg = 0
                Exit Sub
            End If
            ' Header-row cells are handled by Grid1_CellMouseUp, not here.
            If R = 0 Then Exit Sub

            If c > 0 And bi = 0 Then bi = 1
            Select Case R Mod 2
                Case 1

                    c0R = R
                    c0C = c
                    ' The combo is preselected with the cell's current lesson by scanning items
                    ' down from LessonColumnMax; no match leaves index 0.
                    r1 = basFileN.strLname(basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((c0R + 1) / 2))).Lnum(c0C))
                    CO = basFileN.LessonColumnMax
                    While r1 <> FandS.CMBGetItemString(Combo0, CO) And CO > 0
                        CO = CShort(CO - 1)
                    End While
                    If CO > 0 Then
                        Combo0.SelectedIndex = CO
                    ElseIf CO = 0 Then
                        Combo0.SelectedIndex = 0
                        CO = 0
                    End If

                    ' The cell rectangle is relative to the grid, so the grid's own offset is
                    ' added to place the combo over the cell.
                    Combo0.Top = CInt(WCd.Top + Grid1.Top)
                    Combo0.Left = CInt(WCd.Left + Grid1.Left)
                    Combo0.Width = WCd.Width

                    Combo0.Visible = True
                    Combo0.Focus()

                    Combo0.BringToFront()
                    ' Recorded after positioning so Combo0_Leave can tell a real change from
                    ' reopening.
                    c0K = CO
                Case 0

                    c1R = R
                    c1C = c
                    ' Same preselection for teachers, scanning down from TeacherCount.
                    CO = basFileN.TeacherCount
                    r1 = basFileN.strTname(basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((c1R + 1) / 2))).Tnum(c1C))
                    While r1 <> FandS.CMBGetItemString(Combo1, CO) And CO > 0
                        CO = CShort(CO - 1)
                    End While
                    If CO > 0 Then
                        Combo1.SelectedIndex = CO
                    ElseIf CO = 0 Then
                        Combo1.SelectedIndex = 0
                        CO = 0
                    End If

                    Combo1.Top = CInt(WCd.Top + Grid1.Top)
                    Combo1.Left = CInt(WCd.Left + Grid1.Left)
                    Combo1.Width = WCd.Width

                    Combo1.Visible = True
                    Combo1.Focus()
                    Combo1.BringToFront()
                    c1K = CO

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Moving focus to a button makes an open combo lose focus and commit through its Leave handler
    ''' before the cell under it scrolls away.
    ''' </summary>
    Private Sub Grid1_Scroll(eventSender As Object, eventArgs As EventArgs)
        If Combo0.Visible Or Combo1.Visible Or Combo2.Visible Then
            _Command1_0.Focus()
        End If
    End Sub

    Private Sub txtGyoji_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGyoji.TextChanged
        ' Unlike UpdateFlg, AllDELflg is cleared on any text change, including the one ReDisp
        ' makes while SFin is False.
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub

    Private Sub frmCalChilSet2_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' Wheel input anywhere on the form goes to Grid1 so it scrolls.
        If Not Grid1.Focused Then
            Grid1.Focus()
        End If
    End Sub

    Private Sub Grid1_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grid1.CellMouseUp
        If e.Button = MouseButtons.Middle AndAlso DataGrid_DeltaClick(Grid1, e) Then
            Grid1.Focus()
        ElseIf e.Button = MouseButtons.Right Then
        ElseIf Grid1.SelectedCells.Count <= 1 AndAlso Grid1.SelectedCells.Count <> 0 AndAlso Grid1.SelectedCells(0).RowIndex = 0 Then
            If Grid1.Item(0, 0).Selected Then
            Else
                c2R = 0
                c2C = CShort(Grid1.SelectedCells(0).ColumnIndex)
                Dim r As Rectangle
                r = Grid1.GetCellDisplayRectangle(c2C, c2R, True)

                Combo2.Top = CInt(Grid1.Top + r.Top)
                Combo2.Left = CInt(Grid1.Left + r.Left)
                Combo2.Width = r.Width
                Combo2.Height = r.Height
                Combo2.SelectedIndex = CInt(basFileN.WorkNnTBL(workNenIndex).obiNo(c2C))
                Combo2.Visible = True
                Combo2.Focus()
                Combo2.BringToFront()
                c2K = basFileN.WorkNnTBL(workNenIndex).obiNo(c2C)
            End If
        End If
    End Sub

    Private Sub Grid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid1.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            Grid1.ClearSelection()

        End If
    End Sub

    ''' <summary>
    ''' Handles KeyUp for nearly every control on the form, so Delete clears the selection of the
    ''' visible tab's grid wherever focus is.
    ''' </summary>
    Private Sub Grid1_KeyUp(sender As Object, e As KeyEventArgs) Handles Grid1.KeyUp, DGV_Times.KeyUp, Combo0.KeyUp, Combo1.KeyUp, Combo2.KeyUp, _Command1_0.KeyUp, _Command1_1.KeyUp, _Command1_2.KeyUp, _Command2_0.KeyUp, _Command2_1.KeyUp, Frame1.KeyUp, _ComOkCancel_0.KeyUp, _ComOkCancel_1.KeyUp, _ComOkCancel_2.KeyUp, _Label1_0.KeyUp, _Label1_1.KeyUp, _Label1_3.KeyUp, _Label2_0.KeyUp, _Label2_1.KeyUp, _Label2_2.KeyUp, _Label4_0.KeyUp, _Label4_1.KeyUp, _ComCal_0.KeyUp, _ComCal_1.KeyUp, _picBOX_0.KeyUp, _picBOX_1.KeyUp, _picBOX_3.KeyUp, Label3.KeyUp, txtGyoji1.KeyUp, picDaySet.KeyUp
        Dim i, RowFrom, ColFrom, RowTo, ColTo, ri, ci, clIdx As Integer
        If e.KeyData = Keys.Delete AndAlso Grid1.SelectedCells.Count > 0 AndAlso TabJisseki.SelectedIndex = 0 Then
            ' Header row and column are deselected first so their labels are never cleared.
            For i = 0 To Grid1.ColumnCount - 1
                Grid1.Item(i, 0).Selected = False
            Next
            For i = 0 To Grid1.RowCount - 1
                Grid1.Item(0, i).Selected = False
            Next
            Grid1.SColRowRange(RowFrom, ColFrom, RowTo, ColTo)
            ' Walks the rectangle from SColRowRange and clears only cells still selected, so a
            ' ragged selection clears just its own cells.
            For ri = RowFrom To RowTo
                For ci = ColFrom To ColTo
                    If Grid1.Item(ci, ri).Selected Then
                        clIdx = CInt(Int((ri + 1) / 2))
                        ' Odd rows clear the class's lesson number, even rows its teacher number.
                        If ri Mod 2 = 1 Then
                            basFileN.WorkNnTBL(workNenIndex).CL(clIdx).Lnum(ci) = 0
                        Else
                            basFileN.WorkNnTBL(workNenIndex).CL(clIdx).Tnum(ci) = 0
                        End If

                    End If
                Next
            Next

            subGridDISP_J()
            If SFin Then UpdateFlg = 1
            AllDELflg = 0
        ElseIf e.KeyData = Keys.Delete AndAlso DGV_Times.SelectedCells.Count > 0 AndAlso TabJisseki.SelectedIndex = 1 Then
            For i = 0 To DGV_Times.ColumnCount - 1
                DGV_Times.Item(i, 0).Selected = False
            Next
            For i = 0 To DGV_Times.RowCount - 1
                DGV_Times.Item(0, i).Selected = False
            Next
            DGV_Times.SColRowRange(RowFrom, ColFrom, RowTo, ColTo)
            For ri = RowFrom To RowTo
                For ci = ColFrom To ColTo
                    If DGV_Times.Item(ci, ri).Selected Then
                        clIdx = CInt(Int((ri + 1) / 2))
                        If ri Mod 2 = 1 Then
                            ' Cleared times become Date.MinValue, which the double-click editor
                            ' treats as unset and replaces with the standard time.
                            basFileN.WorkNnTBL(workNenIndex).CL(clIdx).DateJigenFromTo(ci).DateFrom = Date.MinValue
                        Else
                            basFileN.WorkNnTBL(workNenIndex).CL(clIdx).DateJigenFromTo(ci).DateTo = Date.MinValue
                        End If
                    End If
                Next
            Next

            subGridDISP_J()
            If SFin Then UpdateFlg = 1
            AllDELflg = 0
        End If
    End Sub

    Private Sub frmCalChilSet2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        ' Delete is forwarded because PreviewKeyDown sees it before any child control can handle
        ' it.
        If e.KeyData = Keys.Delete Then Grid1_KeyUp(Grid1, New KeyEventArgs(e.KeyData))
    End Sub

    Private Sub ComboB_JissekiNtype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboB_JissekiNtype.SelectedIndexChanged
        ' Ignores the selection ReDisp makes while loading.
        If SFin = False Then Exit Sub
        Select Case ComboB_JissekiNtype.SelectedIndex
            Case 0
                basFileN.workNenKan(workNenIndex).ntype = 0
            Case Else
                ' Inverse of ReDisp's mapping: entry 7 gives ntype 3; entries from 10 up give 0.
                If ComboB_JissekiNtype.SelectedIndex < 10 Then
                    basFileN.workNenKan(workNenIndex).ntype = CShort(10 - ComboB_JissekiNtype.SelectedIndex)
                Else
                    basFileN.workNenKan(workNenIndex).ntype = 0
                End If
        End Select
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub
    ''' <summary>
    ''' Left double-click on DGV_Times. Corner and class name cells behave as in Grid1; a time cell
    ''' opens the start picker (odd row) or end picker (even row) over it.
    ''' </summary>
    Private Sub DGV_Times_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV_Times.CellMouseDoubleClick
        Static bj As Short
        Dim c, r, co As Short
        If e.Button = MouseButtons.Left Then
            Try
                r = CShort(e.RowIndex)
                c = CShort(e.ColumnIndex)

                If r = 0 And c = 0 And Not DGV_Times.AreAllCellsSelected(False) Then
                    DGV_Times.SelectAll()
                    ' Loop bounds come from Grid1, which subGridDISP_J builds with the same row
                    ' and column counts as DGV_Times.
                    For co = 0 To Grid1.ColumnCount - 1
                        DGV_Times.Item(co, 0).Selected = False
                    Next
                    For co = 0 To Grid1.RowCount - 1
                        DGV_Times.Item(0, co).Selected = False
                    Next
                    Exit Sub
                End If
                If r = 0 And c = 0 Then Exit Sub
                Dim WCd As Rectangle = DGV_Times.GetCellDisplayRectangle(c, r, True)
                co = CShort(Int((r + 1) / 2))

                If c = 0 AndAlso r > 0 Then
                    Dim FromToDtwk As New FrmKihonDateTime
                    FromToDtwk.wkKihonTime = New FromToDateTime(1)() {}
                    Dim WRKTime(1)() As FromToDateTime
                    WRKTime(1) = basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((r + 1) / 2))).DateJigenFromTo
                    FromToDtwk.wkREFTime = WRKTime
                    FromToDtwk.wkInt_Youbi = workNenKan(workNenIndex).intYOBI
                    FromToDtwk.wkSTRcurrentDate = gstrNENGETU(workNenKan(workNenIndex).intNenGetu) & Format(workNenKan(workNenIndex).intNiti, "\/#0 ")
                    FromToDtwk.wkKihonTime(1) = CType(WRKTime(1).Clone, FromToDateTime())

                    FromToDtwk.ShowDialog(Me)

                    basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((r + 1) / 2))).DateJigenFromTo = CType(WRKTime(1).Clone, FromToDateTime())

                    UpdateFlg = 1
                    AllDELflg = 0
                    Exit Sub
                End If
                If r = 0 Then Exit Sub
                If c > 0 And bj = 0 Then bj = 1
                Dim wcr As Rectangle = DGV_Times.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
                Dim stdtimeWK As String = ""
                ' Text "00:00" counts as blank, so cleared and midnight times both open at the
                ' default.
                If DGV_Times.Item(e.ColumnIndex, e.RowIndex).Value IsNot Nothing _
                    AndAlso DGV_Times.Item(e.ColumnIndex, e.RowIndex).Value <> "00:00" Then
                    stdtimeWK = CStr(DGV_Times.Item(e.ColumnIndex, e.RowIndex).Value)
                End If
                Dim dtWk As DateTime
                If stdtimeWK = "" OrElse Date.TryParse(stdtimeWK, dtWk) = False Then
                    dtWk = Date.MinValue
                End If
                Select Case r Mod 2
                    Case 1
                        DateTimePickerFrom.Location = wcr.Location
                        ' An open picker is committed first, while Currentcell still points at its
                        ' cell, before Currentcell moves to the new one.
                        If DateTimePickerTo.Visible Then
                            DateTimePickerTo_Leave(DateTimePickerTo, New EventArgs)
                        End If
                        If DateTimePickerFrom.Visible Then
                            DateTimePickerFrom_Leave(DateTimePickerFrom, New EventArgs)
                        End If
                        DateTimePickerTo.Visible = False
                        Currentcell = DGV_Times.Item(e.ColumnIndex, e.RowIndex)

                        DateTimePickerFrom.Width = wcr.Width
                        Try
                            ' Unset values start the picker at the standard start time for this
                            ' weekday (intYOBI + 1) and period column.
                            If dtWk = Date.MinValue OrElse basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((r + 1) / 2))).DateJigenFromTo(c).DateFrom = Date.MinValue Then
                                dtWk = (basFileN.GDateTimeKihon(workNenKan(workNenIndex).intYOBI + 1)(e.ColumnIndex).DateFrom)
                            End If
                        Catch ex As Exception
                            'pass
                        End Try
                        DateTimePickerFrom.Value = dtWk
                        DateTimePickerFrom.Visible = True
                        DateTimePickerFrom.Focus()
                    Case 0
                        DateTimePickerTo.Location = wcr.Location
                        If DateTimePickerTo.Visible Then
                            DateTimePickerTo_Leave(DateTimePickerTo, New EventArgs)
                        End If
                        If DateTimePickerFrom.Visible Then
                            DateTimePickerFrom_Leave(DateTimePickerFrom, New EventArgs)
                        End If
                        DateTimePickerFrom.Visible = False
                        Currentcell = DGV_Times.Item(e.ColumnIndex, e.RowIndex)
                        DateTimePickerTo.Width = wcr.Width
                        DateTimePickerTo.Visible = True
                        Try
                            ' Same default rule for the end time, compared against DateTo.
                            If dtWk = Date.MinValue OrElse basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((r + 1) / 2))).DateJigenFromTo(c).DateTo = Date.MinValue Then
                                dtWk = basFileN.GDateTimeKihon(workNenKan(workNenIndex).intYOBI + 1)(e.ColumnIndex).DateTo
                            End If
                        Catch ex As Exception
                            'pass
                        End Try
                        DateTimePickerTo.Value = dtWk
                        DateTimePickerTo.Focus()
                End Select
            Catch ex As Exception
                'pass
            End Try
        End If
    End Sub

    Private Sub CopyToClipB_Click(sender As Object, e As EventArgs) Handles CopyToClipB.Click
        ' The menu item's owner is the context menu, whose SourceControl is the grid it was opened
        ' on; only grids are copied.
        If TypeOf (sender.Owner.SourceControl) Is DBDataGridView Then
            Dim _dgv As DBDataGridView = CType(sender.Owner.SourceControl, DBDataGridView)
            If _dgv.SelectedCells IsNot Nothing Then
                If _dgv.SelectedCells.Count > 0 Then
                    Dim dgvdo As DataObject = _dgv.GetClipboardContent()
                    If Not dgvdo Is Nothing Then Clipboard.SetDataObject(_dgv.GetClipboardContent())
                End If
            End If
        End If
    End Sub

    Private Sub PasteFromClipB_Click(sender As Object, e As EventArgs) Handles PasteFromClipB.Click
        Dim _dgv As DBDataGridView = CType(sender.Owner.SourceControl, DBDataGridView)
        If _dgv.SelectedCells IsNot Nothing Then
            If _dgv.SelectedCells.Count > 0 Then
                For Each dcell As DataGridViewCell In _dgv.SelectedCells
                    ' If any selected cell is in the frozen header row or column, the selection is
                    ' replaced by cell (1, 1) so pasting starts in the body.
                    If _dgv.Rows(dcell.RowIndex).Frozen OrElse _dgv.Columns(dcell.ColumnIndex).Frozen Then
                        _dgv.ClearSelection()
                        If _dgv.RowCount > 1 AndAlso _dgv.ColumnCount > 1 Then _dgv.Item(1, 1).Selected = True
                    End If
                Next
            End If
        End If
        _dgv.PasteData(_dgv.COPY_PASTE_MODE)
    End Sub

    ''' <summary>
    ''' Stores the end picker's value into the class and period of Currentcell, then redraws
    ''' everything through ReDisp so both grids show it.
    ''' </summary>
    Private Sub DateTimePickerTo_Leave(sender As Object, e As EventArgs) Handles DateTimePickerTo.Leave
        DateTimePickerTo.Visible = False
        If Currentcell IsNot Nothing Then
            Dim rIDX As Integer = Currentcell.RowIndex
            Dim clmIDX As Integer = Currentcell.ColumnIndex
            Try
                ' Row to class uses Int((row + 1) / 2) as in the grids: row 4 is class 2.
                basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((rIDX + 1) / 2))).DateJigenFromTo(clmIDX).DateTo = DateTimePickerTo.Value
            Catch ex As Exception
                'pass
            End Try
            If SFin Then UpdateFlg = 1
            AllDELflg = 0
            ReDisp()
        End If
        DGV_Times.Focus()
    End Sub

    ''' <summary>
    ''' Start-time counterpart of DateTimePickerTo_Leave, writing DateFrom instead.
    ''' </summary>
    Private Sub DateTimePickerFrom_Leave(sender As Object, e As EventArgs) Handles DateTimePickerFrom.Leave
        DateTimePickerFrom.Visible = False
        If Currentcell IsNot Nothing Then
            Dim rIDX As Integer = Currentcell.RowIndex
            Dim clmIDX As Integer = Currentcell.ColumnIndex
            Try
                basFileN.WorkNnTBL(workNenIndex).CL(CInt(Int((rIDX + 1) / 2))).DateJigenFromTo(clmIDX).DateFrom = DateTimePickerFrom.Value
            Catch ex As Exception
                'pass
            End Try
            If SFin Then UpdateFlg = 1
            AllDELflg = 0
            ReDisp()
        End If
        DGV_Times.Focus()
    End Sub

    Private Sub DateTimePickerFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePickerFrom.KeyPress
        ' Enter (13) commits at once without waiting for focus to leave.
        If Asc(e.KeyChar) = 13 Then DateTimePickerFrom_Leave(DateTimePickerFrom, New EventArgs)
    End Sub
    Private Sub DateTimePickerTo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePickerTo.KeyPress
        If Asc(e.KeyChar) = 13 Then DateTimePickerTo_Leave(DateTimePickerTo, New EventArgs)
    End Sub
    Private Sub DGV_Times_KeyUp(sender As Object, e As KeyEventArgs) Handles DGV_Times.KeyUp
        ' F2 on a single selected time cell opens the editor by faking a left double-click at that
        ' cell.
        If e.KeyCode = Keys.F2 Then
            If DGV_Times.SelectedCells IsNot Nothing AndAlso DGV_Times.SelectedCells.Count = 1 Then
                Dim cel As DataGridViewCell = DGV_Times.SelectedCells(0)
                Dim r As Rectangle = DGV_Times.GetCellDisplayRectangle(cel.ColumnIndex, cel.RowIndex, False)
                DGV_Times_CellMouseDoubleClick(DGV_Times, New DataGridViewCellMouseEventArgs(
                                               cel.ColumnIndex, cel.RowIndex, r.X, r.Y,
                                               New MouseEventArgs(MouseButtons.Left, 2, r.X, r.Y, 0)))
            End If
        End If
    End Sub

    Private Sub DGV_Times_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV_Times.CellMouseUp
        If e.Button = MouseButtons.Middle AndAlso DataGrid_DeltaClick(DGV_Times, e) Then
            DGV_Times.Focus()
        ElseIf e.Button = MouseButtons.Right Then
        ElseIf DGV_Times.SelectedCells.Count <= 1 AndAlso DGV_Times.SelectedCells.Count <> 0 AndAlso DGV_Times.SelectedCells(0).RowIndex = 0 Then
            If DGV_Times.Item(0, 0).Selected Then
            End If
        End If

    End Sub

    Private Sub RadioBEnterType_CheckedChanged(sender As Object, e As EventArgs) Handles RadioBEnterType0.CheckedChanged, RadioBEnterType1.CheckedChanged, RadioBEnterType2.CheckedChanged
        ' CheckedChanged fires for both the radio being unchecked and the one being checked; only
        ' the checked one, after loading, updates GintInputType and saves it.
        If sender.Checked = True AndAlso SFin Then
            Select Case sender.Name
                Case "RadioBEnterType0"
                    GintInputType = 0
                Case "RadioBEnterType1"
                    GintInputType = 1
                Case "RadioBEnterType2"
                    GintInputType = 2
            End Select
            basFileN.SaveRegJisseki()
        End If
    End Sub

    Private Sub DGV_Times_Deleted() Handles DGV_Times.Deleted
        ' After rows are deleted the grids are rebuilt from WorkNnTBL so display and table match
        ' again.
        subGridDISP_J()
    End Sub

    ''' <summary>
    ''' 貼り付けた教科名（奇数行）と先生名（偶数行）を番号にして WorkNnTBL に入れ、表を作り直す。
    ''' 名前のないものは 0（空き）になる。
    ''' </summary>
    Private Sub Grid1_Pasted()
        Dim ri, ci, clIdx, j As Integer
        Dim strV As String
        ' Each selected cell is read after the paste; cells outside the class and period area are
        ' skipped by PastedClass.
        For Each cel As DataGridViewCell In Grid1.SelectedCells
            clIdx = PastedClass(cel) : If clIdx = 0 Then Continue For
            ri = cel.RowIndex : ci = cel.ColumnIndex
            strV = Trim(CStr(If(cel.Value, "")))
            If ri Mod 2 = 1 Then
                ' Reset first, then the first lesson whose trimmed name equals the text wins, so
                ' an unknown name leaves 0.
                basFileN.WorkNnTBL(workNenIndex).CL(clIdx).Lnum(ci) = 0
                For j = 1 To LessonColumnMax
                    If strV <> "" AndAlso Trim(strLname(j)) = strV Then basFileN.WorkNnTBL(workNenIndex).CL(clIdx).Lnum(ci) = j : Exit For
                Next j
            Else
                basFileN.WorkNnTBL(workNenIndex).CL(clIdx).Tnum(ci) = 0
                For j = 1 To TeacherCount
                    If strV <> "" AndAlso Trim(strTname(j)) = strV Then basFileN.WorkNnTBL(workNenIndex).CL(clIdx).Tnum(ci) = j : Exit For
                Next j
            End If
        Next
        subGridDISP_J()
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub

    ''' <summary>
    ''' 貼り付けた時刻を開始（奇数行）と終了（偶数行）として WorkNnTBL に入れ、表を作り直す。
    ''' 時刻として読めないものは Date.MinValue（未設定）になる。
    ''' </summary>
    Private Sub DGV_Times_Pasted()
        Dim ri, ci, clIdx As Integer
        Dim dt As DateTime
        For Each cel As DataGridViewCell In DGV_Times.SelectedCells
            clIdx = PastedClass(cel) : If clIdx = 0 Then Continue For
            ri = cel.RowIndex : ci = cel.ColumnIndex
            ' A failed parse stores Date.MinValue, and the rebuilt grid shows it as 00:00.
            If Not DateTime.TryParse(Trim(CStr(If(cel.Value, ""))), dt) Then dt = Date.MinValue
            If ri Mod 2 = 1 Then
                basFileN.WorkNnTBL(workNenIndex).CL(clIdx).DateJigenFromTo(ci).DateFrom = dt
            Else
                basFileN.WorkNnTBL(workNenIndex).CL(clIdx).DateJigenFromTo(ci).DateTo = dt
            End If
        Next
        subGridDISP_J()
        If SFin Then UpdateFlg = 1
        AllDELflg = 0
    End Sub

    ''' <summary>
    ''' 貼り付けたセルのクラス（行 1・2 がクラス 1、3・4 がクラス 2 …）。見出しの行と列、時限数や
    ''' クラス数の外は 0。
    ''' </summary>
    Private Function PastedClass(ByVal cel As DataGridViewCell) As Integer
        ' Periods run 1 to gintHMAX, so column 0 and any extra column give no class.
        If cel.RowIndex < 1 OrElse cel.ColumnIndex < 1 OrElse cel.ColumnIndex > gintHMAX Then Return 0
        ' Row 6 gives Int(3.5) = 3, the third class's teacher or end-time row.
        Dim clIdx As Integer = CInt(Int((cel.RowIndex + 1) / 2))
        If clIdx > ClassCount Then Return 0
        Return clIdx
    End Function

End Class
