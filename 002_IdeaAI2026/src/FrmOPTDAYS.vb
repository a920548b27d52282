' Shows a modal grid for editing per-day option settings, working on a clone of the shared
' CLOPT_DAYS_ONOFF object so that nothing reaches the shared copy until Accept. ShowDialog takes
' the clone before the form loads, and the Load handler then calls ReDesign to build one row per
' day from that clone. Edits are checked cell by cell in CellEndEdit. Accept copies the grid back
' into the clone with Convert_To_Class and replaces the shared object with a fresh clone of it.
' Cancel only closes the form, so the shared object keeps its earlier values.
Option Strict On

Public Class FrmOPTDAYS

    ''' <summary>
    ''' Working copy that the grid reads from and writes to; it is replaced by a clone of the shared
    ''' object each time ShowDialog is called.
    ''' </summary>
    Dim localOPTDAYS As New CL_OPT_DAYS_ONOFF

    ''' <summary>
    ''' Takes the clone before calling the base ShowDialog, because the Load event that runs
    ''' ReDesign fires inside that base call and must see the current shared values.
    ''' </summary>
    Overloads Function ShowDialog(ByVal owner As IWin32Window, bol As Boolean) As System.Windows.Forms.DialogResult
        localOPTDAYS = CLOPT_DAYS_ONOFF.Clone
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub FrmOPTDAYS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReDesign()

        'メインのオプションのデータグリッドビューの行の高さを設定する
        Call FandS.DGVRowH(DGV_OPTDAYS, 19)
        'メインのオプションのデータグリッドビューの列幅も設定する
        Call FandS.DGVColWidAdjust(DGV_OPTDAYS)

        'アクティブでないMDIの子フォームの場合は左上隅に表示されるのを防ぐ
        'この判定をしないとMDIの子フォームが閉じないことがある
        If mdi2020.Instance.DesktopBounds.Contains(Me.Location) = False Then
            Me.Left = mdi2020.Instance.Left '子ウィンドウのX座標をMDI親ウィンドウ左上隅に合わせる
            Me.Top = mdi2020.Instance.Top '子ウィンドウのY座標をMDI親ウィンドウ左上隅に合わせる
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the columns from scratch, so it can run again without adding duplicate columns.
    ''' </summary>
    Private Sub ReDesign()
        DGV_OPTDAYS.Columns.Clear()

        Dim allN As Integer = localOPTDAYS.ElementCount
        Dim cn As Integer
        ' The loop runs from 0 through ElementCount inclusive, which gives ElementCount + 1
        ' columns: column 0 holds the day label, and each option index cn matches column cn.
        For cn = 0 To allN
            If cn > 0 Then
                ' Columns 1 and 2 hold numeric text values, and every column after them is a check
                ' box.
                If cn <= 2 Then
                    DGV_OPTDAYS.Columns.Add(New DataGridViewTextBoxColumn)
                    If Define.gstrDay(cn) IsNot Nothing Then
                        DGV_OPTDAYS.Columns(cn).HeaderText = localOPTDAYS.STR_OPT_NAMES(cn)
                    End If
                    DGV_OPTDAYS.Columns(cn).Width = 60
                    DGV_OPTDAYS.Columns(cn).SortMode = DataGridViewColumnSortMode.NotSortable
                Else
                    DGV_OPTDAYS.Columns.Add(New DataGridViewCheckBoxColumn)
                    If Define.gstrDay(cn) IsNot Nothing Then
                        DGV_OPTDAYS.Columns(cn).HeaderText = localOPTDAYS.STR_OPT_NAMES(cn)
                    End If
                    DGV_OPTDAYS.Columns(cn).Width = 60
                    DGV_OPTDAYS.Columns(cn).SortMode = DataGridViewColumnSortMode.NotSortable
                End If
            Else
                DGV_OPTDAYS.Columns.Add(New DataGridViewTextBoxColumn)
                If Define.gstrDay(cn) IsNot Nothing Then
                    DGV_OPTDAYS.Columns(cn).HeaderText = ""
                End If
                DGV_OPTDAYS.Columns(cn).Width = 100
                DGV_OPTDAYS.Columns(cn).SortMode = DataGridViewColumnSortMode.NotSortable
                DGV_OPTDAYS.Columns(cn).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next

        ' One extra row is added and row 0 is hidden, so a row index equals its day number and the
        ' loops below can run from 1 to gintDay.
        DGV_OPTDAYS.RowCount = Define.gintDay + 1
        DGV_OPTDAYS.Rows(0).Visible = False
        For cn = 0 To Define.gintDay
            If cn > 0 Then
                If Define.gstrDay(cn) IsNot Nothing Then
                    DGV_OPTDAYS.Rows(cn).Cells(0).Value = Define.gstrDay(cn)
                End If
            End If
        Next

        ' Days missing from a dictionary get defaults: gintHour for the two numeric columns and a
        ' ticked box for the three check-box columns.
        For rnn As Integer = 1 To Define.gintDay
            If Me.localOPTDAYS.DIC_OPT_OPTMAX_ONOFF.ContainsKey(rnn) Then
                Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value = CStr(Me.localOPTDAYS.DIC_OPT_OPTMAX_ONOFF(rnn))
            Else
                Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value = Define.gintHour.ToString
            End If

            If Me.localOPTDAYS.DIC_OPT_OPTREN_ONOFF.ContainsKey(rnn) Then
                Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value = CStr(Me.localOPTDAYS.DIC_OPT_OPTREN_ONOFF(rnn))
            Else
                Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value = Define.gintHour.ToString
            End If

            If Me.localOPTDAYS.DIC_OPT_OPT1JKN_ONOFF.ContainsKey(rnn) Then
                ' Stored integers become check states: any non-zero value ticks the box, and 0
                ' clears it.
                Me.DGV_OPTDAYS.Rows(rnn).Cells(3).Value = Me.localOPTDAYS.DIC_OPT_OPT1JKN_ONOFF(rnn) <> 0
            Else
                Me.DGV_OPTDAYS.Rows(rnn).Cells(3).Value = True
            End If

            If Me.localOPTDAYS.DIC_OPT_OPTTCLSRen_ONOFF.ContainsKey(rnn) Then
                Me.DGV_OPTDAYS.Rows(rnn).Cells(4).Value = Me.localOPTDAYS.DIC_OPT_OPTTCLSRen_ONOFF(rnn) <> 0
            Else
                Me.DGV_OPTDAYS.Rows(rnn).Cells(4).Value = True
            End If

            If Me.localOPTDAYS.DIC_OPT_OPTNoTndm_ONOFF.ContainsKey(rnn) Then
                Me.DGV_OPTDAYS.Rows(rnn).Cells(5).Value = Me.localOPTDAYS.DIC_OPT_OPTNoTndm_ONOFF(rnn) <> 0
            Else
                Me.DGV_OPTDAYS.Rows(rnn).Cells(5).Value = True
            End If

        Next

        ' Column 0 is styled like a header and made frozen and read-only, so day labels stay in
        ' view while scrolling and cannot be edited.
        DGV_OPTDAYS.Columns(0).DefaultCellStyle.BackColor = SystemColors.Control
        DGV_OPTDAYS.Columns(0).DefaultCellStyle.SelectionBackColor = SystemColors.Control
        DGV_OPTDAYS.Columns(0).DefaultCellStyle.SelectionForeColor = Color.Black
        DGV_OPTDAYS.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV_OPTDAYS.Columns(0).Frozen = True
        DGV_OPTDAYS.Columns(0).ReadOnly = True

    End Sub

    ''' <summary>
    ''' Writes every day row back into localOPTDAYS, adding a key when the day is missing and
    ''' overwriting it when present. Numeric cells that are Nothing, DBNull or empty are skipped, so
    ''' the dictionary keeps its earlier value for them.
    ''' </summary>
    Private Sub Convert_To_Class()

        'データグリッドビュー更新内容をクラスに反映させる
        For rnn As Integer = 1 To Define.gintDay
            If Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value IsNot Nothing AndAlso Not IsDBNull(Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value) AndAlso CStr(Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value) <> "" Then
                If Me.localOPTDAYS.DIC_OPT_OPTMAX_ONOFF.ContainsKey(rnn) = False Then
                    ' TryAdd runs only after ContainsKey returned False, so here it simply adds
                    ' the entry.
                    Me.localOPTDAYS.DIC_OPT_OPTMAX_ONOFF.TryAdd(rnn, CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value))
                Else
                    Me.localOPTDAYS.DIC_OPT_OPTMAX_ONOFF.Item(rnn) = CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(1).Value)
                End If
            End If
            If Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value IsNot Nothing AndAlso Not IsDBNull(Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value) AndAlso CStr(Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value) <> "" Then
                If Me.localOPTDAYS.DIC_OPT_OPTREN_ONOFF.ContainsKey(rnn) = False Then
                    Me.localOPTDAYS.DIC_OPT_OPTREN_ONOFF.TryAdd(rnn, CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value))
                Else
                    Me.localOPTDAYS.DIC_OPT_OPTREN_ONOFF.Item(rnn) = CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(2).Value)
                End If
            End If
            If Me.DGV_OPTDAYS.Rows(rnn).Cells(3).Value IsNot Nothing Then
                If Me.localOPTDAYS.DIC_OPT_OPT1JKN_ONOFF.ContainsKey(rnn) = False Then
                    ' CInt on a Boolean cell value gives -1 for a ticked box and 0 for a cleared
                    ' one, so a ticked day is stored as -1. ReDesign reads that back as ticked
                    ' because it tests for non-zero.
                    Me.localOPTDAYS.DIC_OPT_OPT1JKN_ONOFF.TryAdd(rnn, CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(3).Value))
                Else
                    Me.localOPTDAYS.DIC_OPT_OPT1JKN_ONOFF.Item(rnn) = CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(3).Value)
                End If
            End If
            If Me.DGV_OPTDAYS.Rows(rnn).Cells(4).Value IsNot Nothing Then
                If Me.localOPTDAYS.DIC_OPT_OPTTCLSRen_ONOFF.ContainsKey(rnn) = False Then
                    Me.localOPTDAYS.DIC_OPT_OPTTCLSRen_ONOFF.TryAdd(rnn, CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(4).Value))
                Else
                    Me.localOPTDAYS.DIC_OPT_OPTTCLSRen_ONOFF.Item(rnn) = CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(4).Value)
                End If
            End If
            If Me.DGV_OPTDAYS.Rows(rnn).Cells(5).Value IsNot Nothing Then
                If Me.localOPTDAYS.DIC_OPT_OPTNoTndm_ONOFF.ContainsKey(rnn) = False Then
                    Me.localOPTDAYS.DIC_OPT_OPTNoTndm_ONOFF.TryAdd(rnn, CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(5).Value))
                Else
                    Me.localOPTDAYS.DIC_OPT_OPTNoTndm_ONOFF.Item(rnn) = CInt(Me.DGV_OPTDAYS.Rows(rnn).Cells(5).Value)
                End If
            End If

        Next
    End Sub

    Private Sub ButtonAccept_Click(sender As Object, e As EventArgs) Handles ButtonAccept.Click
        Call Convert_To_Class()

        ' A new clone is stored rather than localOPTDAYS itself, so the shared object and this
        ' form's working copy do not end up as one instance.
        CLOPT_DAYS_ONOFF = localOPTDAYS.Clone

        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is written back here, so the shared object keeps the values it had before the dialog
    ''' opened.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks values typed into text cells. Only columns 1 and 2 are limited to the range 0 to
    ''' gintHour; column 0 is read-only and so is never edited.
    ''' </summary>
    Private Sub DGV_OPTDAYS_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_OPTDAYS.CellEndEdit
        '入力値に応じてエラー処理
        If TypeOf Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex) Is DataGridViewTextBoxCell Then
            If Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value IsNot Nothing AndAlso Not IsDBNull(Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value) Then
                If Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value IsNot "" Then
                    Dim STR As String = CStr(Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value)
                    Dim NUM1 As Integer = 0
                    ' Worked example with gintHour = 6: entering 9 shows the upper-limit message
                    ' and sets the cell to 6, entering -2 shows the lower-limit message and sets
                    ' 0, and entering 4 is left as typed.
                    If Integer.TryParse(STR, NUM1) Then
                        Select Case e.ColumnIndex
                            Case 2
                                If NUM1 > Define.gintHour Then
                                    MessageBox.Show(mdi2020.Instance, "時間数よりも多い値は設定できません。", "設定値の上限を超えます")
                                    ' The corrected value is stored as an Integer rather than a
                                    ' String; Convert_To_Class reads it with CStr and CInt, so
                                    ' either form works.
                                    Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value = Define.gintHour
                                ElseIf NUM1 < 0 Then
                                    MessageBox.Show(mdi2020.Instance, "時間数は負の値を設定できません。", "設定値の下限を下回ります")
                                    Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value = 0
                                End If
                            Case 1
                                If NUM1 > Define.gintHour Then
                                    MessageBox.Show(mdi2020.Instance, "時間数よりも多い値は設定できません。", "設定値の上限を超えます")
                                    Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value = Define.gintHour
                                ElseIf NUM1 < 0 Then
                                    MessageBox.Show(mdi2020.Instance, "時間数は負の値を設定できません。", "設定値の下限を下回ります")
                                    Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value = 0
                                End If
                        End Select
                    Else
                        ' Text that does not parse as an integer, such as "abc", is replaced with
                        ' 0 without any message.
                        Me.DGV_OPTDAYS(e.ColumnIndex, e.RowIndex).Value = 0
                    End If
                End If
            End If
        End If
    End Sub

End Class
