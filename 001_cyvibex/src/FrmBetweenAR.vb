''' <summary>
''' Lets the user view and edit, in minutes, the gap after each period, kept in GTimeSpanBetweenAR
''' and indexed by period number. ReDraw builds one grid row per period and hides row 0 and the rows
''' for gintHMAX and gintHiruyasumi; every later loop skips those rows. A cell is edited through
''' NumericUD_Between, which is laid over the cell on double-click or F2 and written back on Leave
''' or Enter. Zero, +5 and -5 change only the grid, and Accept copies each cell that parses as an
''' integer into GTimeSpanBetweenAR. Cancel closes without writing anything.
''' </summary>
Public Class FrmBetweenAR
    ''' <summary>
    ''' The cell the up-down editor was last opened on; Leave writes the editor value into it.
    ''' </summary>
    Private currentCell As DataGridViewCell

    Public Sub New()
        InitializeComponent()
        ' Attached after InitializeComponent so that the grid already exists; the private handler
        ' has no Handles clause.
        AddHandler DGV_BetweenAR.Pasted, AddressOf DGV_BetweenAR_Pasted
    End Sub

    Private Sub FrmBetweenAR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetRegTimes()
        '1時間目のスタート、終わり、時間、移動時間、時間間隔　初期化
        InitDateTimeKihon()
        Me.CenterToParent()
        ' ReDraw runs last, so the grid shows the shared values as they stand after the calls
        ' above.
        ReDraw()

    End Sub
    Private Sub ReDraw()
        Try
            DGV_BetweenAR.ColumnCount = 1
            ' One row more than periods, so a row index equals its period number; with gintHMAX =
            ' 6 there are rows 0 to 6.
            DGV_BetweenAR.RowCount = gintHMAX + 1
            DGV_BetweenAR.Rows(0).Visible = False
            For i As Integer = 1 To gintHMAX
                DGV_BetweenAR.Rows(i).HeaderCell.Value = i.ToString & "～" & (i + 1).ToString & "時間目の間"
                ' The last period has no following gap, and the lunch row is hidden too, so
                ' neither shows a value.
                If i = gintHMAX OrElse i = gintHiruyasumi Then
                    DGV_BetweenAR.Rows(i).Visible = False

                Else
                    ' Scaled down by the font ratio; with ratio 1.25 a height of 22 becomes 17.6,
                    ' which is stored as 18.
                    DGV_BetweenAR.Rows(i).Height = DGV_BetweenAR.Rows(i).Height / GSngSysFntHRatio

                    DGV_BetweenAR(0, i).Value = GTimeSpanBetweenAR(i).TotalMinutes
                End If

            Next i
            DGV_BetweenAR.Columns(0).Width = 70 / GSngSysFntHRatio
            DGV_BetweenAR.ColumnHeadersHeight = 18 / GSngSysFntHRatio
            DGV_BetweenAR.RowHeadersWidth = 140 / GSngSysFntHRatio
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ButtonAccept_Click(sender As Object, e As EventArgs) Handles ButtonAccept.Click
        Dim sRet As String
        Dim iRet As Integer
        For i As Integer = 1 To gintHMAX
            ' Cell values are read as strings; a value of 10 read back from TotalMinutes gives
            ' "10".
            sRet = DGV_BetweenAR(0, i).Value
            If i = gintHMAX OrElse i = gintHiruyasumi Then
                Continue For
            End If
            ' A cell that does not parse, such as "12.5" or an empty cell, leaves the stored gap
            ' unchanged.
            If Integer.TryParse(sRet, iRet) Then
                GTimeSpanBetweenAR(i) = TimeSpan.FromMinutes(iRet)
            End If
        Next
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub DGV_BetweenAR_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGV_BetweenAR.CellMouseDoubleClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            If Me.NumericUD_Between.Visible = True Then
                ' Commits an editor still open on another cell before currentCell is replaced, so
                ' that edit is not lost.
                Me.NumericUD_Between_Leave(Me.NumericUD_Between, New System.EventArgs())
            End If

            currentCell = DGV_BetweenAR(e.ColumnIndex, e.RowIndex)

            If currentCell.Value IsNot Nothing Then
                Dim strValue As String = currentCell.Value
                Dim intValue As Integer
                If Integer.TryParse(strValue, intValue) Then
                    ' Out-of-range values are not assigned, because NumericUpDown throws on them;
                    ' the editor then keeps its previous value.
                    If Me.NumericUD_Between.Minimum <= intValue AndAlso Me.NumericUD_Between.Maximum >= intValue Then
                        Me.NumericUD_Between.Value = intValue
                    End If
                End If
            End If

            ' The editor takes the size and position of the cell's display rectangle.
            Dim mRect As Rectangle = DGV_BetweenAR.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            Me.NumericUD_Between.Height = mRect.Height
            Me.NumericUD_Between.Width = mRect.Width
            Me.NumericUD_Between.Location = mRect.Location
            Me.NumericUD_Between.Visible = True
            Me.NumericUD_Between.Focus()

        End If
    End Sub

    Private Sub NumericUD_Between_Leave(sender As Object, e As EventArgs) Handles NumericUD_Between.Leave
        Me.NumericUD_Between.Visible = False
        If currentCell IsNot Nothing Then
            ' The editor's Decimal value goes into the cell, and Accept later reads it back as a
            ' string.
            currentCell.Value = Me.NumericUD_Between.Value
        End If
    End Sub

    Private Sub DGV_BetweenAR_Deleted() Handles DGV_BetweenAR.Deleted
        Try
            If DGV_BetweenAR.SelectedCells IsNot Nothing AndAlso DGV_BetweenAR.SelectedCells.Count > 0 Then
                For Each cellX As System.Windows.Forms.DataGridViewCell In Me.DGV_BetweenAR.SelectedCells
                    ' Deleted cells are set to "0" rather than cleared, so Accept stores them as
                    ' zero minutes.
                    cellX.Value = "0"
                Next

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ButtonZero_Click(sender As Object, e As EventArgs) Handles ButtonZero.Click
        Try
            If DGV_BetweenAR.RowCount > 0 AndAlso gintHMAX > 0 Then
                For i As Integer = 1 To gintHMAX
                    If i = gintHMAX OrElse i = gintHiruyasumi Then
                        DGV_BetweenAR.Rows(i).Visible = False

                    Else
                        ' Only the grid is zeroed; the shared gaps change only when Accept is
                        ' pressed.
                        DGV_BetweenAR(0, i).Value = 0
                    End If
                Next

            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Button5PlusMinus_Click(sender As Object, e As EventArgs) Handles Button5Plus.Click, Button5Minus.Click
        Try
            If DGV_BetweenAR.RowCount > 0 AndAlso gintHMAX > 0 Then
                Dim sRet As String
                Dim iRet As Integer
                For i As Integer = 1 To gintHMAX

                    If i = gintHMAX OrElse i = gintHiruyasumi Then
                        DGV_BetweenAR.Rows(i).Visible = False


                    Else
                        sRet = DGV_BetweenAR(0, i).Value

                        If sRet IsNot Nothing AndAlso sRet <> "" Then
                            If Integer.TryParse(sRet, iRet) Then
                                ' The clicked button's name chooses the direction of the step.
                                Select Case sender.Name
                                    Case "Button5Minus"
                                        ' A step that would go below zero is skipped; 3 stays 3.
                                        If iRet - 5 >= 0 Then
                                            iRet = iRet - 5
                                        End If
                                    Case "Button5Plus"
                                        ' A step above the editor's Maximum is skipped; with
                                        ' Maximum 60, 58 stays 58.
                                        If iRet + 5 <= NumericUD_Between.Maximum Then
                                            iRet = iRet + 5
                                        End If
                                End Select
                                DGV_BetweenAR(0, i).Value = iRet
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub NumericUD_Between_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUD_Between.KeyPress
        ' Enter (13) commits the editor and returns focus to the grid.
        If Asc(e.KeyChar) = 13 Then
            Me.NumericUD_Between_Leave(Me.NumericUD_Between, New System.EventArgs())
            Me.DGV_BetweenAR.Focus()

        End If
    End Sub

    Private Sub DGV_BetweenAR_KeyUp(sender As Object, e As KeyEventArgs) Handles DGV_BetweenAR.KeyUp
        If e.KeyCode = Keys.F2 Then
            If Me.DGV_BetweenAR.SelectedCells IsNot Nothing AndAlso Me.DGV_BetweenAR.SelectedCells.Count = 1 Then
                Dim mCell = Me.DGV_BetweenAR.SelectedCells(0)
                Dim mRect As Rectangle = DGV_BetweenAR.GetCellDisplayRectangle(mCell.ColumnIndex, mCell.RowIndex, False)
                ' F2 on a single selected cell reuses the double-click path, with arguments built
                ' from the cell's position.
                DGV_BetweenAR_CellMouseDoubleClick(Me.DGV_BetweenAR, New DataGridViewCellMouseEventArgs(mCell.ColumnIndex, mCell.RowIndex, mRect.X, mRect.Y, New MouseEventArgs(MouseButtons.Left, 2, mRect.X, mRect.Y, 0)))

            End If
        End If
    End Sub
    ''' <summary>
    ''' 貼り付けた値のうち分の整数（0 以上）でないものと、昼休み・最終時限の隠れた行は、
    ''' 記録されている間隔に戻す。
    ''' </summary>
    Private Sub DGV_BetweenAR_Pasted()
        Dim iRet As Integer
        ' Math.Min keeps the loop inside the grid if it has fewer rows than periods.
        For i As Integer = 1 To Math.Min(gintHMAX, DGV_BetweenAR.RowCount - 1)
            ' A null cell becomes "" and fails the parse, so it is restored; "-5" or "abc" goes
            ' back to the stored minutes as well.
            If i = gintHMAX OrElse i = gintHiruyasumi OrElse Not Integer.TryParse(CStr(If(DGV_BetweenAR(0, i).Value, "")), iRet) OrElse iRet < 0 Then
                DGV_BetweenAR(0, i).Value = GTimeSpanBetweenAR(i).TotalMinutes
            End If
        Next i
    End Sub

End Class
