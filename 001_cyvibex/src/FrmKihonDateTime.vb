' Edits a weekly timetable of period start and end times. The times are held in wkKihonTime,
' indexed by day and period, and shown in DGV_KihonDT with a start row and an end row for each
' period, either with days across the grid or with periods across it, as OptViewVH chooses. Redraw
' rebuilds the whole grid from the array after every change. Edits flow the other way through
' date-time pickers laid over a cell, through pasted or deleted cells, or through
' AutoSetDateTimeKihon, which computes every time from a start time, a period length, gaps and a
' lunch break held in shared globals. The flags wkedited and notApplied drive the confirmation
' prompts on closing and on OK, while sfin stops code-driven control updates from setting
' notApplied.
Partial Public Class FrmKihonDateTime
    ''' <summary>
    ''' Slots are indexed [day][period], and each slot holds a DateFrom/DateTo pair of which only
    ''' HH:mm is displayed. In the days-across layout the period slots start at 1; in the
    ''' periods-across layout column c reads slot c.
    ''' </summary>
    Friend wkKihonTime()() As FromToDateTime
    ''' <summary>
    ''' Receives copies of days 1 onward from wkKihonTime when OK is pressed; index 0 is not copied.
    ''' </summary>
    Friend wkREFTime()() As FromToDateTime
    ''' <summary>
    ''' When non-empty, it is appended to the window title after a full-width colon on load.
    ''' </summary>
    Friend wkSTRcurrentDate As String = ""
    ''' <summary>
    ''' Used only when it is below 7 and wkKihonTime holds exactly two days, to label the single day
    ''' shown.
    ''' </summary>
    Friend wkInt_Youbi As Integer
    Friend wkInt_CLass As Integer
    ''' <summary>
    ''' 0 shows days across columns and 1 shows periods across columns; on load any positive stored
    ''' value becomes 1.
    ''' </summary>
    Private OptViewVH As Integer
    Private OptBetween As Integer
    ''' <summary>
    ''' The cell the visible picker is editing; both picker Leave handlers write into the slot this
    ''' cell maps to. It is never cleared, so a repeated Leave writes the same value again.
    ''' </summary>
    Private Currentcell As DataGridViewCell
    ''' <summary>
    ''' Saturday and Sunday included; Redraw adds one more column or row pair to this count.
    ''' </summary>
    Private wkDays As Integer = 7
    ''' <summary>
    ''' Set to 1 once the table changes, which makes FormClosing ask before discarding; OK resets it
    ''' to 0 so that its own close does not ask.
    ''' </summary>
    Private wkedited As Integer = 0
    ''' <summary>
    ''' Set to 1 when the auto-set inputs change without the table being recomputed; OK then offers
    ''' to run the auto-set first.
    ''' </summary>
    Private notApplied As Integer = 0
    ''' <summary>
    ''' Stays False while the form or Redraw writes to the up-down controls, so their ValueChanged
    ''' handlers do not treat those writes as user edits.
    ''' </summary>
    Private sfin As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' The grid's Deleted and Pasted events are wired here rather than with Handles; both
        ' handlers take no arguments.
        AddHandler DGV_KihonDT.Deleted, AddressOf DGV_KihonDT_Deleted
        AddHandler DGV_KihonDT.Pasted, AddressOf DGV_KihonDT_Pasted
    End Sub

    ''' <summary>
    ''' The globals are read before the array is built and before Redraw copies them into the
    ''' controls; sfin is raised only at the end, so the writes made while loading do not set
    ''' notApplied.
    ''' </summary>
    Private Sub FrmKihonDateTime_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.CenterToParent()
        sfin = False
        GetRegTimes()
        InitDateTimeKihon()

        ' An unreadable stored setting falls back to the days-across layout.
        If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "OptViewVH", "0"), OptViewVH) Then OptViewVH = 0
        If OptViewVH > 0 Then
            OptViewVH = 1
            RadioBOptViewVH1.Select()
        Else
            RadioBOptViewVH0.Select()
        End If
        If wkSTRcurrentDate <> "" Then Me.Text = Me.Text & "：" & wkSTRcurrentDate

        Redraw()
        sfin = True
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from wkKihonTime and the up-down controls from the globals. Any exception
    ''' ends the work at that point, but sfin is still set back to True after the Try block.
    ''' </summary>
    Private Sub Redraw()
        Try
            Dim wkVerticalHorizonZahyou As Integer
            sfin = False

            If OptViewVH = 0 Then
                '-------------------横軸が曜日の表（デフォルト）
                If gintDMAX > 0 AndAlso gintHMAX > 0 Then
                    ' Eight columns, with column c showing day c and column 0 hidden further down,
                    ' and two rows per period.
                    Me.DGV_KihonDT.ColumnCount = wkDays + 1 '曜日ごと（土、日を含む） + 曜日タイトルのための１列
                    Me.DGV_KihonDT.RowCount = gintHMAX * 2
                End If
                ' Single-day case: only column 1 carries data, and it is labelled with the chosen
                ' weekday instead of Monday.
                If wkInt_Youbi < 7 AndAlso wkKihonTime.Length = 2 Then
                    DGV_KihonDT.Columns(1).HeaderText = wkInt_Youbi.ToString
                Else
                    For wkVerticalHorizonZahyou = 0 To DGV_KihonDT.ColumnCount - 1
                        ' Column c is numbered c-1, so the switch below turns column 1 into Monday
                        ' and column 7 into Sunday, while column 0 gets "-1" and a blank label.
                        ' The number is only a temporary key and is replaced by the label once the
                        ' column is filled.
                        DGV_KihonDT.Columns(wkVerticalHorizonZahyou).HeaderText = (wkVerticalHorizonZahyou - 1).ToString
                    Next
                End If

                ' Rows 0 and 1 may still be hidden from an earlier periods-across layout.
                If DGV_KihonDT.RowCount > 1 Then
                    DGV_KihonDT.Rows(0).Visible = True
                    DGV_KihonDT.Rows(1).Visible = True
                End If

                For wkVerticalHorizonZahyou = 0 To DGV_KihonDT.ColumnCount - 1
                    Dim wkVerticalHorizonStr As String = ""
                    Select Case DGV_KihonDT.Columns(wkVerticalHorizonZahyou).HeaderText
                        Case "0"
                            wkVerticalHorizonStr = "（月）"
                        Case "1"
                            wkVerticalHorizonStr = "（火）"
                        Case "2"
                            wkVerticalHorizonStr = "（水）"
                        Case "3"
                            wkVerticalHorizonStr = "（木）"
                        Case "4"
                            wkVerticalHorizonStr = "（金）"
                        Case "5"
                            wkVerticalHorizonStr = "（土）"
                        Case "6"
                            wkVerticalHorizonStr = "（日）"
                        Case Else
                            wkVerticalHorizonStr = "   "
                    End Select
                    Dim wkKihonTimeLength As Integer = gintHMAX * 2 - 1
                    For wkKihongjZahyou As Integer = 0 To wkKihonTimeLength
                        ' Columns beyond the array, and days with no array, keep their current
                        ' cell values.
                        If wkVerticalHorizonZahyou < wkKihonTime.Length AndAlso Not wkKihonTime(wkVerticalHorizonZahyou) Is Nothing Then
                            If wkKihongjZahyou = 0 OrElse wkKihongjZahyou Mod 2 = 0 Then
                                ' Even row r holds the start of period r/2+1 and the odd row after
                                ' it holds the end; for example, rows 4 and 5 show the start and
                                ' end of period 3.
                                DGV_KihonDT.Rows(wkKihongjZahyou).Cells(wkVerticalHorizonZahyou).Value = wkKihonTime(wkVerticalHorizonZahyou)(Int(wkKihongjZahyou / 2) + 1).DateFrom.ToString("HH:mm")
                            Else
                                DGV_KihonDT.Rows(wkKihongjZahyou).Cells(wkVerticalHorizonZahyou).Value = wkKihonTime(wkVerticalHorizonZahyou)(Int(wkKihongjZahyou / 2) + 1).DateTo.ToString("HH:mm")
                            End If
                        End If
                    Next
                    DGV_KihonDT.Columns(wkVerticalHorizonZahyou).HeaderText = wkVerticalHorizonStr
                    DGV_KihonDT.Columns(wkVerticalHorizonZahyou).HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
                Next

                For wkHorizonVerticalZahyou As Integer = 0 To gintHMAX * 2 - 1
                    If wkHorizonVerticalZahyou = 0 OrElse wkHorizonVerticalZahyou Mod 2 = 0 Then
                        ' Period numbers become full-width digits under the Japanese locale
                        ' (1041); rows 2k and 2k+1 are labelled as the start and end of period
                        ' k+1.
                        DGV_KihonDT.Rows(wkHorizonVerticalZahyou).HeaderCell.Value = StrConv((Int(wkHorizonVerticalZahyou / 2) + 1).ToString, VbStrConv.Wide, 1041) & "時限 開始"
                    ElseIf wkHorizonVerticalZahyou Mod 2 = 1 Then
                        DGV_KihonDT.Rows(wkHorizonVerticalZahyou).HeaderCell.Value = StrConv((Int(wkHorizonVerticalZahyou / 2) + 1).ToString, VbStrConv.Wide, 1041) & "時限 終了"
                    End If
                Next wkHorizonVerticalZahyou

                ' Column 0 maps to day index 0, which has no weekday label.
                DGV_KihonDT.Columns(0).Visible = False '１列目は非表示にする（毎回設定しないといけない？）

            ElseIf OptViewVH = 1 Then
                '-------------------横軸が時限の表
                If gintDMAX > 0 AndAlso gintHMAX > 0 Then
                    ' Columns 0 to gintHMAX, with column c showing period slot c, and sixteen
                    ' rows, two per day.
                    DGV_KihonDT.ColumnCount = gintHMAX + 1 '曜日名称のための１列
                    DGV_KihonDT.RowCount = (wkDays + 1) * 2 '曜日ごと2行（土、日を含む）
                End If
                If wkInt_Youbi < 7 AndAlso wkKihonTime.Length = 2 Then
                    ' Single-day case: rows 2 and 3 show day index 1, labelled with the chosen
                    ' weekday.
                    Me.DGV_KihonDT.Rows(2).HeaderCell.Value = wkInt_Youbi.ToString
                Else
                    For wkHorizonVerticalZahyou As Integer = 0 To DGV_KihonDT.RowCount - 1
                        If wkHorizonVerticalZahyou Mod 2 = 0 Then
                            ' Even row r is numbered r/2-1, so row 2 becomes Monday and row 14
                            ' Sunday, while row 0 gets "-1" and a blank label. Odd rows get no
                            ' number and so end up blank.
                            Me.DGV_KihonDT.Rows(wkHorizonVerticalZahyou).HeaderCell.Value = Int(wkHorizonVerticalZahyou / 2 - 1).ToString
                        End If
                    Next
                End If

                For wkHorizonVerticalZahyou As Integer = 0 To DGV_KihonDT.RowCount - 1
                    Dim wkHorizonVerticalStr_y As String = ""
                    ' HeaderCell.Value is an Object compared here as a string; a label left over
                    ' from an earlier call matches no case and becomes blank.
                    Select Case DGV_KihonDT.Rows(wkHorizonVerticalZahyou).HeaderCell.Value

                        Case "0"
                            wkHorizonVerticalStr_y = "（月）"
                        Case "1"
                            wkHorizonVerticalStr_y = "（火）"
                        Case "2"
                            wkHorizonVerticalStr_y = "（水）"
                        Case "3"
                            wkHorizonVerticalStr_y = "（木）"
                        Case "4"
                            wkHorizonVerticalStr_y = "（金）"
                        Case "5"
                            wkHorizonVerticalStr_y = "（土）"
                        Case "6"
                            wkHorizonVerticalStr_y = "（日）"
                        Case Else
                            wkHorizonVerticalStr_y = ""
                    End Select
                    For wkHorizonX As Integer = 0 To DGV_KihonDT.ColumnCount - 1
                        ' Row r reads day Int(r/2), so row 5 shows the end times of day 2; even
                        ' rows show DateFrom and odd rows DateTo.
                        If Int(wkHorizonVerticalZahyou / 2) < wkKihonTime.Length AndAlso Not wkKihonTime(Int(wkHorizonVerticalZahyou / 2)) Is Nothing Then
                            If wkHorizonVerticalZahyou = 0 OrElse wkHorizonVerticalZahyou Mod 2 = 0 Then
                                DGV_KihonDT.Rows(wkHorizonVerticalZahyou).Cells(wkHorizonX).Value = wkKihonTime(Int(wkHorizonVerticalZahyou / 2))(wkHorizonX).DateFrom.ToString("HH:mm")
                            Else
                                DGV_KihonDT.Rows(wkHorizonVerticalZahyou).Cells(wkHorizonX).Value = wkKihonTime(Int(wkHorizonVerticalZahyou / 2))(wkHorizonX).DateTo.ToString("HH:mm")
                            End If
                        End If
                    Next wkHorizonX
                    DGV_KihonDT.Rows(wkHorizonVerticalZahyou).HeaderCell.Value = wkHorizonVerticalStr_y
                    DGV_KihonDT.Rows(wkHorizonVerticalZahyou).HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
                Next wkHorizonVerticalZahyou

                For wkHorizonX As Integer = 0 To DGV_KihonDT.ColumnCount - 1
                    ' Column headers show the bare slot number.
                    DGV_KihonDT.Columns(wkHorizonX).HeaderText = wkHorizonX.ToString
                Next
                ' Rows 0 and 1 show day index 0, which has no weekday label.
                DGV_KihonDT.Rows(0).Visible = False     '開始'
                DGV_KihonDT.Rows(1).Visible = False     '終了'

            End If



            ' Sizes are divided by the system font ratio; with a ratio of 1.25, columns become 56
            ' pixels wide.
            For lngColumn As Integer = 0 To DGV_KihonDT.ColumnCount - 1
                DGV_KihonDT.Columns(lngColumn).Width = 70 / GSngSysFntHRatio
            Next
            For lngRow As Integer = 0 To DGV_KihonDT.RowCount - 1
                DGV_KihonDT.Rows(lngRow).Height = 20 / GSngSysFntHRatio
            Next
            DGV_KihonDT.RowHeadersWidth = 120 / GSngSysFntHRatio
            DGV_KihonDT.ColumnHeadersHeight = 18 / GSngSysFntHRatio

            ' Date.MinValue and TimeSpan.MinValue mark unset globals, and the matching controls
            ' then keep their current values.
            If GDateTimeStart <> Date.MinValue Then
                NumUD_StartHH.Value = GDateTimeStart.Hour
                NumUD_Startmm.Value = GDateTimeStart.Minute
            End If
            If GTimeSpanKihonJugyoTime <> TimeSpan.MinValue Then NumUD_TimeSpanKihonJugyoTime.Value = Convert.ToDecimal(GTimeSpanKihonJugyoTime.TotalMinutes)
            If GTimeSpanBetween <> TimeSpan.MinValue Then NumUD_TimeSpanBetween.Value = Convert.ToDecimal(GTimeSpanBetween.TotalMinutes)
            If GTimeSpanLunch <> TimeSpan.MinValue Then NumUD_TimeSpanLunch.Value = Convert.ToDecimal(GTimeSpanLunch.TotalMinutes)
            ' Type 0 uses one gap for every break, so the per-period gap editor is disabled.
            If GIntSpanBetweenType = 0 Then
                RadioBBetween0.Checked = True
                ButtonSetBetweenAR.Enabled = False
            Else
                RadioBBetween1.Checked = True
                ButtonSetBetweenAR.Enabled = True
            End If
        Catch ex As Exception
        End Try
        sfin = True
    End Sub


    Private Sub ButtonDefault_Click(sender As Object, e As EventArgs) Handles ButtonDefault.Click
        ' The globals and controls change here but the table does not, so notApplied is set and OK
        ' will offer the auto-set.
        notApplied = 1
        ' Only the 8:30 time of day matters; today's date just carries it.
        GDateTimeStart = New DateTime(Now.Year, Now.Month, Now.Day, 8, 30, 0)
        GTimeSpanBetween = TimeSpan.FromMinutes(10)
        GTimeSpanKihonJugyoTime = TimeSpan.FromMinutes(50)
        GTimeSpanLunch = TimeSpan.FromMinutes(60)
        SaveRegTimes()
        Redraw()
    End Sub


    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Yes runs the auto-set through its button, No saves the table as it is, and Cancel
        ' returns to the form without closing.
        If notApplied = 1 Then
            Select Case MsgBox("時刻の自動設定の内容が表に設定されていない可能性があります。" & vbCrLf &
        "自動設定の内容を反映して登録しますか？" & vbCrLf &
        "はい：反映して登録、いいえ：反映せずこのまま登録、キャンセル：何もせず画面に戻る", vbYesNoCancel, "設定内容の確認")
                Case MsgBoxResult.Yes
                    ButtonAutoSet.PerformClick()
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        ' This is reset after any auto-set above, which sets it to 1, so FormClosing does not
        ' prompt for this close.
        wkedited = 0
        ' An open picker is committed first so that its value reaches wkKihonTime before the copy.
        If DateTimePickerFrom.Visible = True Then Call DateTimePickerFrom_Leave(DateTimePickerFrom, New System.EventArgs)
        If DateTimePickerTo.Visible = True Then Call DateTimePickerTo_Leave(DateTimePickerTo, New System.EventArgs)
        ' Each day array is replaced by a Clone of the edited one; the loop runs over wkREFTime's
        ' length, so wkKihonTime needs at least that many days.
        For i = 1 To wkREFTime.Length - 1
            wkREFTime(i) = wkKihonTime(i).Clone
        Next
        ' The control values are stored in the globals and saved even when the table was not
        ' auto-set.
        SetFromNumUD()
        SaveRegTimes()

        Me.Close()

    End Sub

    Private Sub DGV_KihonDT_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV_KihonDT.CellMouseDoubleClick
        ' Column 0 and the header row (index -1) are ignored.
        If e.ColumnIndex < 1 OrElse e.RowIndex < 0 Then Exit Sub
        ' The day index is the row pair in the periods-across layout and the column otherwise.
        Dim wkDay As Integer = If(OptViewVH = 1, CInt(Int(e.RowIndex / 2)), e.ColumnIndex)
        If wkKihonTime Is Nothing OrElse wkKihonTime.Length <= wkDay OrElse wkKihonTime(wkDay) Is Nothing Then Exit Sub
        ' The period slot must exist, which is Int(r/2)+1 in the days-across layout and the column
        ' index in the other; AndAlso binds tighter than OrElse, so each layout tests only its own
        ' bound.
        If Not (wkKihonTime(wkDay).Length > Int(e.RowIndex / 2) + 1 AndAlso OptViewVH = 0 OrElse wkKihonTime(wkDay).Length > e.ColumnIndex AndAlso OptViewVH = 1) Then Exit Sub
        wkedited = 1
        Dim gcCurrentY As Rectangle = DGV_KihonDT.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
        Dim wkSTRtime As String = ""
        ' An empty or unparsable cell opens the picker at 0:00 today.
        If DGV_KihonDT(e.ColumnIndex, e.RowIndex).Value IsNot Nothing AndAlso DGV_KihonDT(e.ColumnIndex, e.RowIndex).Value <> "0:00" Then wkSTRtime = DGV_KihonDT(e.ColumnIndex, e.RowIndex).Value
        Dim wkDateTimetime As DateTime
        If wkSTRtime = "" OrElse DateTime.TryParse(wkSTRtime, wkDateTimetime) = False Then wkDateTimetime = Date.Today

        ' Even rows are starts and get the From picker; odd rows are ends and get the To picker.
        If e.RowIndex = 0 OrElse e.RowIndex Mod 2 = 0 Then
            '開始時間入力時
            DateTimePickerFrom.Location = gcCurrentY.Location
            ' Any open picker is committed before Currentcell moves, because its Leave handler
            ' writes into whatever cell Currentcell names; committing afterwards would store the
            ' old value in the new cell.
            If DateTimePickerTo.Visible = True Then Call DateTimePickerTo_Leave(DateTimePickerTo, New System.EventArgs)
            If DateTimePickerFrom.Visible = True Then Call DateTimePickerFrom_Leave(DateTimePickerFrom, New System.EventArgs)
            DateTimePickerTo.Visible = False
            Currentcell = DGV_KihonDT(e.ColumnIndex, e.RowIndex)
            ' The picker is placed over the cell at the cell's position and width.
            DateTimePickerFrom.Width = gcCurrentY.Width
            DateTimePickerFrom.Visible = True
            DateTimePickerFrom.Value = wkDateTimetime
            DateTimePickerFrom.Focus()

        Else
            '終了時間入力時
            DateTimePickerTo.Location = gcCurrentY.Location
            ' The same commit-before-move order applies here as for the start picker.
            If DateTimePickerTo.Visible = True Then Call DateTimePickerTo_Leave(DateTimePickerTo, New System.EventArgs)
            If DateTimePickerFrom.Visible = True Then Call DateTimePickerFrom_Leave(DateTimePickerFrom, New System.EventArgs)
            DateTimePickerFrom.Visible = False
            Currentcell = DGV_KihonDT(e.ColumnIndex, e.RowIndex)
            DateTimePickerTo.Width = gcCurrentY.Width
            DateTimePickerTo.Visible = True
            DateTimePickerTo.Value = wkDateTimetime
            DateTimePickerTo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hides the picker and writes its value as the start time of the slot Currentcell maps to,
    ''' using the same row and column mapping as Redraw. Odd rows are skipped because they belong to
    ''' the To picker, and Redraw then shows the value as HH:mm.
    ''' </summary>
    Private Sub DateTimePickerFrom_Leave(sender As Object, e As EventArgs) Handles DateTimePickerFrom.Leave
        DateTimePickerFrom.Visible = False
        If Not Currentcell Is Nothing Then
            Dim wkRow As Integer = Currentcell.RowIndex
            Dim wkColumn As Integer = Currentcell.ColumnIndex
            If OptViewVH = 0 Then
                If wkRow = 0 OrElse wkRow Mod 2 = 0 Then
                    wkKihonTime(wkColumn)(Int(wkRow / 2) + 1).DateFrom = DateTimePickerFrom.Value
                End If
            ElseIf OptViewVH = 1 Then
                If wkRow = 0 OrElse wkRow Mod 2 = 0 Then
                    wkKihonTime(Int(wkRow / 2))(wkColumn).DateFrom = DateTimePickerFrom.Value
                End If
            End If
            Redraw()
        End If
        DGV_KihonDT.Focus()
    End Sub

    ''' <summary>
    ''' Recomputes every period of days 1 to gintDMAX after GetRegTimes refreshes the globals. Each
    ''' day restarts at GDateTimeStart, and each period ends one period length after it starts. The
    ''' next period follows after lunch when the previous one is period gintHiruyasumi, and
    ''' otherwise after the uniform gap or GTimeSpanBetweenAR(j). For example, an 8:30 start,
    ''' 50-minute periods, 10-minute gaps and 60-minute lunch after period 2 give 8:30-9:20,
    ''' 9:30-10:20, then 11:20-12:10. An exception stops the loops and keeps the slots already
    ''' written.
    ''' </summary>
    Public Sub AutoSetDateTimeKihon()
        Try
            Dim wktimestarttime As DateTime
            GetRegTimes()
            For i As Integer = 1 To gintDMAX
                If GDateTimeStart <> Date.MinValue Then wktimestarttime = GDateTimeStart
                For j As Integer = 1 To gintHMAX
                    If wktimestarttime <> Date.MinValue Then wkKihonTime(i)(j).DateFrom = wktimestarttime
                    wktimestarttime += GTimeSpanKihonJugyoTime
                    If wktimestarttime <> Date.MinValue Then wkKihonTime(i)(j).DateTo = wktimestarttime
                    If gintHiruyasumi = j Then
                        wktimestarttime += GTimeSpanLunch
                    ElseIf GIntSpanBetweenType = 0 Then
                        wktimestarttime += GTimeSpanBetween
                    Else
                        wktimestarttime += GTimeSpanBetweenAR(j)
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the start picker's Leave: it writes only for odd rows, as the end time of the mapped
    ''' slot, then redraws.
    ''' </summary>
    Private Sub DateTimePickerTo_Leave(sender As Object, e As EventArgs) Handles DateTimePickerTo.Leave
        DateTimePickerTo.Visible = False
        If Not Currentcell Is Nothing Then
            Dim wkRow As Integer = Currentcell.RowIndex
            Dim wkColumn As Integer = Currentcell.ColumnIndex
            If OptViewVH = 0 Then
                If wkRow = 0 OrElse wkRow Mod 2 = 0 Then
                Else
                    wkKihonTime(wkColumn)(Int(wkRow / 2) + 1).DateTo = DateTimePickerTo.Value
                End If
            ElseIf OptViewVH = 1 Then
                If wkRow = 0 OrElse wkRow Mod 2 = 0 Then
                Else
                    wkKihonTime(Int(wkRow / 2))(wkColumn).DateTo = DateTimePickerTo.Value
                End If
            End If
            Redraw()
        End If
        DGV_KihonDT.Focus()
    End Sub
    ''' <summary>
    ''' Copies the up-down values into the globals, making the start time today's date at the chosen
    ''' hour and minute; an exception skips the remaining assignments.
    ''' </summary>
    Private Sub SetFromNumUD()
        Try
            Me.Focus()
            GDateTimeStart = New DateTime(Now.Year, Now.Month, Now.Day, Convert.ToInt32(NumUD_StartHH.Value), Convert.ToInt32(NumUD_Startmm.Value), 0)
            GTimeSpanBetween = TimeSpan.FromMinutes(Convert.ToDouble(NumUD_TimeSpanBetween.Value))
            GTimeSpanKihonJugyoTime = TimeSpan.FromMinutes(Convert.ToDouble(NumUD_TimeSpanKihonJugyoTime.Value))
            GTimeSpanLunch = TimeSpan.FromMinutes(Convert.ToDouble(NumUD_TimeSpanLunch.Value))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The control values go into the globals and are saved before AutoSetDateTimeKihon, which
    ''' calls GetRegTimes before computing; Redraw then shows the result. The table now differs from
    ''' what was last applied, so wkedited is set.
    ''' </summary>
    Private Sub ButtonAutoSet_Click(sender As Object, e As EventArgs) Handles ButtonAutoSet.Click
        notApplied = 0
        SetFromNumUD()
        SaveRegTimes()
        AutoSetDateTimeKihon()
        Redraw()
        wkedited = 1
    End Sub
    ''' <summary>
    ''' CheckedChanged also fires for the button being unchecked, so only the newly checked one is
    ''' handled; the choice is saved at once.
    ''' </summary>
    Private Sub RadioBBetween_CheckedChanged(sender As Object, e As EventArgs) Handles RadioBBetween0.CheckedChanged, RadioBBetween1.CheckedChanged
        If sender.Checked = True Then
            If sender Is RadioBBetween0 Then
                GIntSpanBetweenType = 0
                ButtonSetBetweenAR.Enabled = False
            Else
                GIntSpanBetweenType = 1
                ButtonSetBetweenAR.Enabled = True
            End If
            SaveRegTimes()
        End If
    End Sub


    ''' <summary>
    ''' The per-period gaps are edited in a modal form without recomputing the table, which is why
    ''' notApplied is set.
    ''' </summary>
    Private Sub ButtonSetBetweenAR_Click(sender As Object, e As EventArgs) Handles ButtonSetBetweenAR.Click
        notApplied = 1
        Dim FrmBetweenARdll As New FrmBetweenAR
        FrmBetweenARdll.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Both buttons share this handler, and only the checked one redraws, so each switch redraws
    ''' once.
    ''' </summary>
    Private Sub RadioBOptViewVH_CheckedChanged(sender As Object, e As EventArgs) Handles RadioBOptViewVH0.CheckedChanged, RadioBOptViewVH1.CheckedChanged
        If sender.Checked = True Then
            If RadioBOptViewVH0.Checked Then
                OptViewVH = 0
            Else
                OptViewVH = 1
            End If
            Redraw()
        End If
    End Sub

    Private Sub DateTimePickerFrom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePickerFrom.KeyPress
        ' Character code 13 is Enter, which commits the picker at once instead of waiting for it
        ' to lose focus.
        If Asc(e.KeyChar) = 13 Then
            DateTimePickerFrom_Leave(DateTimePickerFrom, New System.EventArgs)
        End If
    End Sub
    Private Sub DateTimePickerTo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePickerTo.KeyPress
        ' Enter commits the end picker the same way.
        If Asc(e.KeyChar) = 13 Then
            Call DateTimePickerTo_Leave(DateTimePickerTo, New System.EventArgs)
        End If
    End Sub

    Private Sub DGV_KihonDT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DGV_KihonDT.KeyPress
    End Sub

    Private Sub FrmKihonDateTime_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        ' F2 opens the picker on the single selected cell by calling the double-click handler with
        ' a two-click left-button event at the cell's position. A multi-cell selection is ignored,
        ' and wkedited is set even if that handler exits for a cell with no slot.
        If e.KeyCode = Keys.F2 Then
            '-------------------------時刻入力にF2キーで対応
            If DGV_KihonDT.SelectedCells IsNot Nothing AndAlso DGV_KihonDT.SelectedCells.Count = 1 Then '複数選択は無効とみなす。
                wkedited = 1
                Dim wkDataGridViewCell = DGV_KihonDT.SelectedCells(0)
                Dim gcCurrentY As Rectangle = DGV_KihonDT.GetCellDisplayRectangle(wkDataGridViewCell.ColumnIndex, wkDataGridViewCell.RowIndex, False)
                Call DGV_KihonDT_CellMouseDoubleClick(DGV_KihonDT, New DataGridViewCellMouseEventArgs(wkDataGridViewCell.ColumnIndex, wkDataGridViewCell.RowIndex,
                                                                              gcCurrentY.X, gcCurrentY.Y,
                                                                              New MouseEventArgs(MouseButtons.Left, 2, gcCurrentY.X, gcCurrentY.Y, 0)))

            End If
        End If
    End Sub
    Private Sub DGV_KihonDT_KeyUp(sender As Object, e As KeyEventArgs) Handles DGV_KihonDT.KeyUp
        ' F2 gets the same handling when the key is released inside the grid.
        If e.KeyCode = Keys.F2 Then
            '-------------------------時刻入力にF2キーで対応
            If DGV_KihonDT.SelectedCells IsNot Nothing AndAlso DGV_KihonDT.SelectedCells.Count = 1 Then '複数選択は無効とみなす。
                wkedited = 1
                Dim wkDataGridViewCell = DGV_KihonDT.SelectedCells(0)
                Dim gcCurrentY As Rectangle = DGV_KihonDT.GetCellDisplayRectangle(wkDataGridViewCell.ColumnIndex, wkDataGridViewCell.RowIndex, False)
                Call DGV_KihonDT_CellMouseDoubleClick(DGV_KihonDT, New DataGridViewCellMouseEventArgs(wkDataGridViewCell.ColumnIndex, wkDataGridViewCell.RowIndex,
                                                                              gcCurrentY.X, gcCurrentY.Y,
                                                                              New MouseEventArgs(MouseButtons.Left, 2, gcCurrentY.X, gcCurrentY.Y, 0)))
            End If
        End If
    End Sub

    Private Sub FrmKihonDateTime_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If wkedited = 1 Then
            ' Answering No cancels the close and keeps the edits.
            If MsgBox("適用されていない項目があります。内容を破棄してこの画面を閉じますか？", vbYesNo, "確認") = MsgBoxResult.No Then e.Cancel = True
        End If
    End Sub

    Private Sub NumUD_TimeSpanBetween_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_TimeSpanBetween.ValueChanged
        ' Only changes made after sfin is raised count, which excludes the values Redraw writes;
        ' the other up-down handlers below follow the same rule.
        If sfin = True Then notApplied = 1
    End Sub

    Private Sub NumUD_TimeSpanKihonJugyoTime_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_TimeSpanKihonJugyoTime.ValueChanged
        If sfin = True Then notApplied = 1
    End Sub

    Private Sub NumUD_StartHH_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_StartHH.ValueChanged
        If sfin = True Then notApplied = 1
    End Sub
    Private Sub NumUD_Startmm_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_Startmm.ValueChanged
        If sfin = True Then notApplied = 1
    End Sub

    Private Sub NumUD_TimeSpanLunch_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_TimeSpanLunch.ValueChanged
        If sfin = True Then notApplied = 1
    End Sub
    ''' <summary>
    ''' 選んだセルの時刻を wkKihonTime に入れる（Redraw と同じ行・列の対応。偶数行は開始、
    ''' 奇数行は終了）。value が Nothing か時刻でなければ未設定（DateTime.MinValue）。
    ''' </summary>
    Private Sub SetKihonCell(ByVal cel As DataGridViewCell, ByVal value As Object)
        Dim wkRow As Integer = cel.RowIndex
        Dim wkColumn As Integer = cel.ColumnIndex
        ' Column 0 and header positions have no slot.
        If wkColumn < 1 OrElse wkRow < 0 Then Exit Sub
        Dim d, h As Integer
        If OptViewVH = 0 Then
            ' For example, in the days-across layout row 5, column 3 gives day 3 and slot 3, and
            ' because the row is odd it sets the end time.
            d = wkColumn : h = Int(wkRow / 2) + 1
        Else
            d = Int(wkRow / 2) : h = wkColumn
        End If
        ' Positions outside the array are ignored and leave the table unchanged.
        If wkKihonTime Is Nothing OrElse d >= wkKihonTime.Length OrElse wkKihonTime(d) Is Nothing OrElse h >= wkKihonTime(d).Length Then Exit Sub
        Dim t As DateTime = DateTime.MinValue
        ' TryParse leaves MinValue on failure, and the assignment makes that explicit; a Nothing
        ' value skips parsing and clears the slot.
        If value IsNot Nothing AndAlso Not DateTime.TryParse(CStr(value), t) Then t = DateTime.MinValue
        If wkRow Mod 2 = 0 Then
            wkKihonTime(d)(h).DateFrom = t
        Else
            wkKihonTime(d)(h).DateTo = t
        End If
    End Sub

    ''' <summary>
    ''' After a paste, each selected cell's new value is read back into wkKihonTime and Redraw
    ''' reformats it; text that is not a time becomes MinValue and shows as 00:00.
    ''' </summary>
    Private Sub DGV_KihonDT_Pasted()
        wkedited = 1
        For Each cel As DataGridViewCell In DGV_KihonDT.SelectedCells
            SetKihonCell(cel, cel.Value)
        Next
        Redraw()
    End Sub

    ''' <summary>
    ''' Each selected cell's slot is cleared to MinValue, which Redraw then shows as 00:00.
    ''' </summary>
    Private Sub DGV_KihonDT_Deleted()
        wkedited = 1
        For Each cel As DataGridViewCell In DGV_KihonDT.SelectedCells
            SetKihonCell(cel, Nothing)
        Next
        Redraw()
    End Sub

End Class
