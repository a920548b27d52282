' Extends the grid with horizontal scrolling from the tilt wheel and from Shift plus wheel, keeps
' a multi-cell selection on right-click, and takes over copy, cut, paste and delete. Copy runs the
' base clipboard text through DataOBJConfirm, which writes check-box cells as header text and
' returns comma- and tab-separated text. Ctrl+V in OnKeyUp calls PasteData with COPY_PASTE_MODE.
' PasteData splits the clipboard into a jagged array, finds the target rectangle with
' SColRowRange, may grow RowCount, and writes each field according to the cell type. The Pasting
' flag blocks reentry, and holding Ctrl+Alt bypasses the custom wheel and tilt handling.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class DBDataGridView
    Inherits DataGridView

    Private Const WM_SETREDRAW As Integer = &HB

    ''' <summary>
    ''' Sees every window message before the base grid. A tilt message aimed at this grid's own
    ''' handle, with the horizontal bar visible, goes to the base first; FireHScroll then moves the
    ''' bar further, and Refresh repaints at once. Any other message reaches the base exactly once,
    ''' at the end.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        '最小化起動でフリーズするのが嫌だから、対診
        If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            ' With both Ctrl and Alt held, the message takes only the default path and no tilt
            ' handling runs.
            MyBase.WndProc(m)
            Exit Sub
        End If

        If Define.GintTiltWheel > 0 Then
            ' WM_MOUSEHWHEEL is the horizontal tilt-wheel message. It is handled only when
            ' Define.GintTiltWheel is positive and the message targets this grid's own handle.
            If m.Msg = Define2.WM_MOUSEHWHEEL Then
                ' The empty Then branch sends messages addressed to another window on to the
                ' single base call at the end.
                If m.HWnd <> Me.Handle Then
                Else
                    ' With no horizontal bar there is nothing to scroll, so the message falls
                    ' through to the base call below instead.
                    If HorizontalScrollBar.Visible Then
                        MyBase.WndProc(m)
                        FireHScroll(m.WParam, m.LParam)
                        Me.Refresh()
                        ' Returning here keeps the base from handling the same tilt message a
                        ' second time.
                        Exit Sub
                    End If
                End If
            End If
        End If

        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Turns a tilt message into one ChangeHScroll step; the size of the tilt is ignored.
    ''' </summary>
    Private Sub FireHScroll(ByVal wParam As System.IntPtr, ByVal lParam As IntPtr)
        Dim D As Int64 = wParam.ToInt64
        ' The tilt delta in the high word of WParam is signed: a right tilt is positive and a left
        ' tilt negative. Only its sign is passed on, as 120 to scroll right and 1 to scroll left.
        Dim I As Integer = (D >> 16) And &HFFFF
        ' This sign-extends the 16-bit word. For example, high word &HFF88 is 65416, which becomes
        ' -120, so it scrolls left; &H0078 stays 120 and scrolls right. A zero delta counts as a
        ' right tilt.
        If I >= &H8000 Then I -= &H10000
        Dim W As Integer = HorizontalScrollBar.LargeChange
        ChangeHScroll(If(I >= 0, 120, 1))
    End Sub

    ''' <summary>
    ''' Moves the horizontal bar one step. Any nVal that is a multiple of 120, zero included,
    ''' scrolls right; any other value scrolls left. The step is the largest of 60, 30, 5 and 1 that
    ''' keeps Value + LargeChange below Maximum. For example, with Maximum 200, LargeChange 100 and
    ''' Value 50, the 60 step fails (210) and the 30 step fits (180), so Value becomes 80.
    ''' HorizontalScrollingOffset also moves by 15 in the same direction.
    ''' </summary>
    Private Sub ChangeHScroll(ByVal nVal As Integer)
        Dim W As Integer = HorizontalScrollBar.LargeChange
        ' The callers pass 120 to scroll right and 1 to scroll left, so this Mod test alone picks
        ' the direction.
        If nVal Mod 120 = 0 Then
            If HorizontalScrollBar.Value + W + 60 < HorizontalScrollBar.Maximum Then
                HorizontalScrollBar.Value += 60
            ElseIf HorizontalScrollBar.Value + W + 30 < HorizontalScrollBar.Maximum Then
                HorizontalScrollBar.Value += 30
            ElseIf HorizontalScrollBar.Value + W + 5 < HorizontalScrollBar.Maximum Then
                HorizontalScrollBar.Value += 5
            ElseIf HorizontalScrollBar.Value + W + 1 < HorizontalScrollBar.Maximum Then
                HorizontalScrollBar.Value += 1
            End If
            ' Past the scrollable width, the offset setter raises ArgumentOutOfRangeException. It
            ' is caught and ignored, so at the right edge the offset stays where it was while the
            ' bar may still have moved.
            Try
                Me.HorizontalScrollingOffset += 15
            Catch ex As ArgumentOutOfRangeException
            End Try
        Else
            ' Leftward steps need Value - step to stay above Minimum. For example, with Value 40
            ' and Minimum 0, the 60 step fails and the 30 step leaves Value at 10.
            If HorizontalScrollBar.Value - 60 > HorizontalScrollBar.Minimum Then
                HorizontalScrollBar.Value -= 60
            ElseIf HorizontalScrollBar.Value - 30 > HorizontalScrollBar.Minimum Then
                HorizontalScrollBar.Value -= 30
            ElseIf HorizontalScrollBar.Value - 5 > HorizontalScrollBar.Minimum Then
                HorizontalScrollBar.Value -= 5
            ElseIf HorizontalScrollBar.Value - 1 > HorizontalScrollBar.Minimum Then
                HorizontalScrollBar.Value -= 1
            End If
            ' The offset is clamped at zero, because the setter does not accept a negative value.
            If Me.HorizontalScrollingOffset > 15 Then
                Me.HorizontalScrollingOffset -= 15
            Else
                Me.HorizontalScrollingOffset = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' The selection is copied before the base handles a right-click, since that handling can
    ''' shrink the selection. If the click lands on one of the copied cells, every copied cell is
    ''' selected again. Other buttons copy nothing. A right-click outside the copied cells, or on a
    ''' header where HitTest gives -1, keeps whatever selection the base left.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Mono: a right-click on a selected cell leaves that cell alone selected (Windows keeps the range for the popup)
        Dim kept = If(e.Button = MouseButtons.Right, SelectedCells.Cast(Of DataGridViewCell).ToList(), Nothing)
        MyBase.OnMouseDown(e)
        Dim h = HitTest(e.X, e.Y)
        If kept IsNot Nothing AndAlso kept.Exists(Function(c) c.RowIndex = h.RowIndex AndAlso c.ColumnIndex = h.ColumnIndex) Then kept.ForEach(Sub(c) c.Selected = True)
    End Sub

    ''' <summary>
    ''' Ctrl+Alt leaves the default wheel behaviour. Shift alone, an exact match so Shift+Ctrl goes
    ''' to Case Else, scrolls sideways: wheel up (positive Delta) scrolls left and wheel down
    ''' scrolls right. It moves one ChangeHScroll step per message, whatever the Delta size.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)

        If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            MyBase.OnMouseWheel(e)
            Exit Sub
        End If

        Select Case Control.ModifierKeys
            Case Keys.Shift
                If e.Delta > 0 Then
                    ChangeHScroll(1)
                Else
                    ChangeHScroll(120)
                End If
            Case Else
                MyBase.OnMouseWheel(e)
        End Select
    End Sub

    Protected Overrides Sub OnScroll(ByVal e As System.Windows.Forms.ScrollEventArgs)
        MyBase.OnScroll(e)
    End Sub

    Public Sub New()
        ' Double buffering cuts flicker during the repeated Refresh and scrolling.
        ' EnableWithAutoHeaderText makes the base clipboard text include header text when headers
        ' are part of the selection, and DataOBJConfirm allows for those extra header fields.
        Me.DoubleBuffered = True
        Me.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText

    End Sub

    '■■■ Properties ■■■■■■■■■■■■■■■
    Public Property StartingIndex() As Integer
    ''' <summary>
    ''' True while PasteData runs, so a second paste started during one returns at once.
    ''' </summary>
    Public Property Pasting() As Boolean
    ''' <summary>
    ''' Set True at the start of OnCellMouseDown and back to False after the base OnCellMouseUp.
    ''' </summary>
    Public Property CausedByMouse() As Boolean
    ''' <summary>読み込み専用フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsReadOnly() As Boolean = False
    ''' <summary>水平スクロールバーの参照
    ''' </summary>
    ''' <remarks></remarks>
    Public Property HSCroll() As ScrollBar = Me.HorizontalScrollBar
    ''' <summary>コピー/切り取り/貼り付け時に処理を行う種類の設定
    ''' 1:単一選択モード（空のセルを除去）
    ''' 2:単一選択モード（前のセルを除去）
    ''' 3:複数選択モード（空のセルを除去）
    ''' </summary>
    ''' <remarks></remarks>
    Public Property COPY_PASTE_MODE As Integer = 1

    '■■■ Events ■■■■■■■■■■■■■■■■■■
    Public Event Pasted()
    ''' <summary>
    ''' Raised after the Delete key has cleared the selection, whether or not DeleteSelection
    ''' succeeded. Pasted is raised at the end of a paste that had clipboard text.
    ''' </summary>
    Public Event Deleted()

    Protected Overrides Sub OnCellMouseUp(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        ' Records the row where the mouse was released; a header gives -1.
        StartingIndex = e.RowIndex
        MyBase.OnCellMouseUp(e)
        ' Turn off CausedByMouse flag
        CausedByMouse = False

    End Sub

    '検索時に非表示セルが選択状態となるのを防ぐための対策
    Protected Overrides Sub OnSelectionChanged(ByVal e As System.EventArgs)

        ' Before the base raises SelectionChanged, any cell that is read-only and has the
        ' SystemColors.Control back colour is deselected, so handlers only ever see the filtered
        ' selection.
        For Each c As DataGridViewCell In SelectedCells
            If c.ReadOnly AndAlso c.Style.BackColor = Drawing.SystemColors.Control Then
                c.Selected = False
            End If
        Next
        MyBase.OnSelectionChanged(e)

    End Sub


    ' Three set routines for CausedByMouse flag
    Protected Overrides Sub OnCellMouseDown(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        ' The flag is set before the base call, so CellMouseDown handlers already see it as True.
        CausedByMouse = True
        MyBase.OnCellMouseDown(e)

        '2017/06/13 ヘッダー右クリックでエラーとなるため例外処理追加
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then
            ' A header click has a column or row index of -1, and Item would throw on it, so the
            ' code stops here.
            Exit Sub
        End If

        ' Execute necessary MouseDown code
        If e.Button <> MouseButtons.XButton1 _
            AndAlso e.Button <> MouseButtons.XButton2 _
            AndAlso e.Button <> MouseButtons.Middle _
            AndAlso Not Me.Item(e.ColumnIndex, e.RowIndex).Selected Then

            ' A left or right click on an unselected cell replaces the selection with that one
            ' cell. A click on a cell that is already selected keeps the whole range, so a
            ' right-click menu can act on the range. Middle and X buttons never change the
            ' selection.
            ClearSelection()
            SetSelectedCellCore(e.ColumnIndex, e.RowIndex, True)                ' raises SelectionChanged (Mono's Selected setter raises none)

        End If
        ' Both mouse handlers store the row of the clicked cell here.
        StartingIndex = e.RowIndex

    End Sub

    ''' <summary>選択範囲のデータをコピー可能な状態にする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>ﾒｰｶｰｽﾀｯﾌﾟとの橋渡し</remarks>
    Public Overrides Function GetClipboardContent() As System.Windows.Forms.DataObject
        ' The base returns Nothing when there is nothing to copy. In that case a message box owned
        ' by mdi2020.Instance is shown and the method returns Nothing.
        Dim WKDG As System.Windows.Forms.DataObject = MyBase.GetClipboardContent
        If WKDG Is Nothing Then
            MessageBox.Show(mdi2020.Instance, "データが格納されていません。", "クリップボードエラー")
            Return Nothing
        End If
        ' DataOBJConfirm takes WKDG by reference and replaces it, so the object returned holds
        ' only the comma-separated and text formats it builds.
        DataOBJConfirm(WKDG)
        Return WKDG
    End Function

    ''' <summary>選択範囲を消去する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteSelection() As Boolean
        ' The first exception stops the loop and gives False; cells already cleared stay cleared.
        Try
            For Each cell As DataGridViewCell In SelectedCells
                cell.Value = Nothing
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>全てのセルを消去する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteAllCells() As Boolean
        Try
            ' Cells become empty strings rather than Nothing; any exception gives False.
            If Me.RowCount > 0 And Me.ColumnCount > 0 Then
                ' Goes column by column over every cell, hidden and frozen ones included.
                For i = 0 To Me.ColumnCount - 1
                    For o = 0 To Me.RowCount - 1
                        Me.Item(i, o).Value = ""
                    Next
                Next
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' FormatException防止用
    Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Runs before the base so CellEndEdit handlers see the cleaned value. A text value that
        ' holds CR or LF loses every CR, every LF and every double quote. A value with quotes but
        ' no line break is left as it is. PasteData splits on vbCr, so a value with a line break
        ' in it would turn into extra rows once copied.
        Dim columnIndex As Integer = e.ColumnIndex
        Dim rowIndex As Integer = e.RowIndex
        Dim cell As DataGridViewCell = Me.Item(columnIndex, rowIndex)
        If TypeOf cell Is DataGridViewTextBoxCell Then
            If cell.Value IsNot Nothing Then
                Dim strOrigin As String = cell.Value.ToString
                If strOrigin.Contains(vbCr) Or strOrigin.Contains(vbLf) Then
                    cell.Value = strOrigin.Replace(vbCr, "").Replace(vbLf, "").Replace("""", "")
                End If
            End If
        End If
        MyBase.OnCellEndEdit(e)
    End Sub

    ''' <summary>コントロールキー＋「V」の場合はデリート機能を行わない、読み込み専用でない場合はターゲットエリアをクリア
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Shortcuts are handled on key-up, after the base. Ctrl+V pastes and Ctrl+X cuts, but only
        ' when IsReadOnly is False; when it is True these keys do nothing. Ctrl+Z does nothing,
        ' and Ctrl+A clears the selection, then selects all.
        MyBase.OnKeyUp(e)

        If e.Control Then

            If e.KeyCode = Keys.V AndAlso IsReadOnly = False Then
                PasteData(COPY_PASTE_MODE)
            ElseIf e.KeyCode = Keys.X AndAlso IsReadOnly = False Then
                If Me.SelectedCells.Count > 0 Then
                    ' The clipboard is filled before the cells are cleared, so the cut text still
                    ' holds the old values.
                    Clipboard.SetDataObject(GetClipboardContent)
                    For i = 0 To SelectedCells.Count - 1
                        SelectedCells(i).Value = Nothing
                    Next
                End If
            Else
                'デフォルトの貼付処理を無効にする
                If e.KeyCode = Keys.Z Then
                Else
                    If e.KeyCode = Keys.A Then
                        'Ctrl + A Ctrl が押されていた場合、すべて選択
                        ClearSelection()
                        SelectAll()
                    End If
                End If
            End If

        End If

        Dim found As Boolean = False
        ' GetParent finds the nearest Form above the grid; found tells whether one was reached
        ' before the parent chain ended.
        Dim ControlA As System.Windows.Forms.Control = GetParent(Me, found)

        If e.KeyCode = Keys.Delete AndAlso IsReadOnly = False Then
            ' The five edit modes are all listed. Delete clears the selection in any mode the user
            ' can edit in. Under EditProgrammatically it does so only when the nearest form is
            ' frmSJyugyo.Instance, frmJyugyo.Instance or frmOption.Instance.
            If EditMode = DataGridViewEditMode.EditOnEnter OrElse _
                EditMode = DataGridViewEditMode.EditOnKeystroke OrElse _
                EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2 OrElse _
                EditMode = DataGridViewEditMode.EditOnF2 OrElse _
                (EditMode = DataGridViewEditMode.EditProgrammatically AndAlso found <> False AndAlso ControlA IsNot Nothing AndAlso ((ControlA Is frmSJyugyo.Instance OrElse ControlA Is frmJyugyo.Instance) OrElse (ControlA Is frmOption.Instance))) Then
                DeleteSelection()
                RaiseEvent Deleted()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Walks up Parent recursively and returns the first ancestor that is a Form, with found set to
    ''' True. When the chain ends without a Form, it returns Nothing and sets found to False. An
    ''' exception returns Nothing and leaves found as it was.
    ''' </summary>
    Private Function GetParent(ByVal wkcontrol As Control, ByRef found As Boolean) As Control

        Try
            If wkcontrol.Parent IsNot Nothing Then
                If TypeOf wkcontrol.Parent Is Form Then
                    found = True
                    Return wkcontrol.Parent
                Else
                    Return GetParent(wkcontrol.Parent, found)
                End If
            Else
                found = False
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>選択範囲の座標を求める
    ''' </summary>
    ''' <param name="FirstCellR"></param>
    ''' <param name="FirstCellC"></param>
    ''' <param name="LastCellR"></param>
    ''' <param name="LastCellC"></param>
    ''' <param name="ignoreNothing">省略可能。既定値は FALSE。選択範囲の中に空の要素があった場合、その行及び列をスキップする場合に TRUE を設定する。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SColRowRange(ByRef FirstCellR As Integer, ByRef FirstCellC As Integer, _
                        ByRef LastCellR As Integer, ByRef LastCellC As Integer, Optional ByVal ignoreNothing As Boolean = False) As Boolean

        ' Variables set from Nothing start at 0. The first loop raises lowR and lowC to the
        ' largest row and column, so the second loop can bring them down to the smallest. For
        ' example, selected cells (row 3, col 2) and (row 5, col 4) give lowR 5 and lowC 4 after
        ' the first loop. The second loop then gives first (3,2) and last (5,4).
        Dim lowC As Integer = Nothing
        Dim lowR As Integer = Nothing
        Dim hiC As Integer = Nothing
        Dim hiR As Integer = Nothing
        Dim dbl As Integer = Nothing
        Dim ignore As Boolean = True

        ' An empty selection returns False and leaves the ByRef outputs untouched.
        If SelectedCells.Count = 0 Then Return False

        '全ての列と行を確認
        For Each CEL As DataGridViewCell In SelectedCells

            '選択範囲の最大行インデックスの取得
            dbl = CEL.RowIndex
            If dbl > lowR Then
                lowR = dbl
            End If

            '選択範囲の最大列インデックスの取得
            dbl = CEL.ColumnIndex
            If dbl > lowC Then
                lowC = dbl
            End If

            ' Hidden cells and cells in frozen rows are deselected here, so they also drop out of
            ' the selection the caller goes on to use.
            If CEL.Visible = False OrElse Rows(CEL.RowIndex).Frozen Then CEL.Selected = False

        Next

        '空でない全ての列と行を確認
        For Each CEL As DataGridViewCell In SelectedCells
            ' Only visible cells in unfrozen rows count toward the range. With ignoreNothing True,
            ' a cell also needs a Value that is neither Nothing nor the "" string instance.
            If CEL.Visible AndAlso Rows(CEL.RowIndex).Frozen = False AndAlso _
                (ignoreNothing = False OrElse (CEL.Value IsNot Nothing AndAlso (CEL.Value Is "") = False)) Then
                ignore = False
                dbl = CEL.RowIndex
                If dbl > hiR Then
                    hiR = CEL.RowIndex
                End If
                If dbl < lowR Then
                    lowR = dbl
                End If
                dbl = CEL.ColumnIndex
                If dbl > hiC Then
                    hiC = dbl
                End If
                If dbl < lowC Then
                    lowC = dbl
                End If
            End If
        Next

        If ignore Then
            ' When no cell counts, a grid with more than 2 rows and more than 1 column falls back
            ' to cell (1,1) as a 1×1 range and selects it. A smaller grid gives False.
            If RowCount > 2 AndAlso ColumnCount > 1 Then
                ClearSelection()
                Item(1, 1).Selected = True
                FirstCellC = 1
                FirstCellR = 1
                LastCellC = 1
                LastCellR = 1
                Return True
            Else
                Return False
            End If
        End If

        FirstCellC = lowC
        FirstCellR = lowR
        LastCellC = hiC
        LastCellR = hiR

        Return True

    End Function

    ''' <summary>クリップボードの内容を解析して貼り付ける
    ''' </summary>
    ''' <param name="PasteMode"></param>
    ''' <remarks></remarks>
    Public Sub PasteData(ByVal PasteMode As Integer)

        ' Holds the header text of the first combo-box column that rejected a pasted value. Later
        ' rejections do not change it, and one warning at the end names this column.
        Dim wkString As String

        ' Both early exits below, and the normal end, set this back to False and resume layout.
        If Pasting Then
            Exit Sub
        Else
            Pasting = True
        End If

        Me.SuspendLayout()

        Dim firstR As Integer
        Dim firstC As Integer
        Dim lastR As Integer
        Dim lastC As Integer
        Dim tc As Integer
        Dim adit As Integer
        Dim C9 As Boolean
        Dim LastCell As Integer
        Dim FirstClipboardCount As Integer

        '座標の取得
        If SelectedCells IsNot Nothing AndAlso SelectedCells.Count > 0 Then
            ' With no selection or no clipboard text, control skips to the shared ending. Pasted
            ' is not raised there, but gintUpdateFlg is still set.
            If Clipboard.ContainsText Then

                Dim tsttc As Integer

                tc = 0

                wkString = ""

                Dim strs As String = Clipboard.GetText()
                ' The False argument means hidden cells need not be selected for the whole grid to
                ' count as selected.
                Dim c9d As Boolean = AreAllCellsSelected(False)

                If strs.Length = 0 Then
                    Me.ResumeLayout()
                    Pasting = False
                    Exit Sub
                End If

                If strs.Length > 2 AndAlso strs(strs.Length - 1) = vbLf AndAlso _
                    strs(strs.Length - 2) = vbCr Then
                    strs.Remove(strs.Length - 2, 2)
                End If

                ' LF is dropped and the text is split on CR. Then one trailing empty row is
                ' removed if there is more than one row. For example,
                ' "a<TAB>b<CR><LF>c<TAB>d<CR><LF>" becomes rows "a<TAB>b" and "c<TAB>d".
                Dim arr As String() = strs.Replace(vbLf, "").Split(vbCr)
                If arr IsNot Nothing AndAlso arr.Length > 1 AndAlso arr(arr.Length - 1) = "" Then
                    Array.Resize(arr, arr.Length - 1)
                End If

                ' Each row is split on both tab and comma, so a comma inside a value starts a new
                ' column: "x,y<TAB>z" gives three fields.
                Dim dataGrid As String()() = Array.ConvertAll(arr, Function(wkStr As String) wkStr.Split(New Char() {ControlChars.Tab, ","c}))
                ' This is the index of the last selected cell before the paste, used later to test
                ' whether the bottom-right cell ends the selection.
                Dim measure As Integer = Me.GetCellCount(DataGridViewElementStates.Selected) - 1
                If SColRowRange(firstR, firstC, lastR, lastC, False) = False Then
                    Me.ResumeLayout()
                    Pasting = False
                    Exit Sub
                End If

                ' Applies in modes 1 and 2 when the target is a single cell or the whole grid is
                ' selected, and the rows from firstR down are fewer than the clipboard rows.
                ' RowCount then grows to clipboard rows + firstR + 1. For example, firstR 8, 3
                ' clipboard rows and RowCount 10 give 12. The selection is set again and the range
                ' recomputed.
                If (Me.Item(lastC, lastR) Is Me.Item(firstC, firstR) OrElse c9d) AndAlso _
                    (Me.RowCount - firstR) < arr.Length AndAlso PasteMode <= 2 Then
                    Me.RowCount = arr.Length + firstR + 1
                    If c9d Then
                        SelectAll()
                    Else
                        Me.ClearSelection()
                        Me.Item(firstC, firstR).Selected = True
                        Me.Item(lastC, lastR).Selected = True
                    End If
                    SColRowRange(firstR, firstC, lastR, lastC, False)
                Else
                    ' Other selections in modes 1 and 2 also grow the grid, but they keep the
                    ' range already found.
                    If (Me.RowCount - firstR) < arr.Length AndAlso PasteMode <= 2 Then
                        Me.RowCount = arr.Length + firstR + 1
                    End If
                End If

                Select Case PasteMode
                    Case 1

                        ''行列をいずれかに該当するように配列を拡張する

                        'セルの全選択をしていない タメ に、ペーストすると範囲クリップボードデータが含まれていた場合
                        If Array.Exists(dataGrid, Function(wkRow As String()) (Me.ColumnCount - firstC) < wkRow.Length) Then
                            ' Rows wider than the columns from firstC to the end are cut. For
                            ' example, ColumnCount 10 and firstC 7 leave at most 3 fields per row.
                            dataGrid = Array.ConvertAll(dataGrid, Function(wkRow As String())
                                                                      If wkRow.Length > Me.ColumnCount - firstC Then Array.Resize(wkRow, Me.ColumnCount - firstC)
                                                                      Return wkRow
                                                                  End Function)
                        End If

                        '行の拡張
                        If Me.Item(lastC, lastR) Is Me.Item(firstC, firstR) AndAlso Me.RowCount < firstR + dataGrid.Length Then
                            'ペーストすると列ヘッダが追加された場合にリサイズ、行削除が行われます
                            Me.RowCount = (lastR + dataGrid.Length) + 1
                        ElseIf SelectedCells.Count > measure AndAlso Not Me.Item(lastC, lastR) Is SelectedCells.Item(measure) Then
                            '範囲選択でなく、コピーデータが範囲を超えていた場合は行リサイズしない
                            If lastC <> firstC AndAlso (lastC - firstC) < dataGrid(0).Length Then
                                ' A range that spans several columns and is narrower than the
                                ' clipboard cuts every row to lastC - firstC + 1 fields. For
                                ' example, columns 2 to 4 keep 3 of 5 fields.
                                dataGrid = Array.ConvertAll(dataGrid, Function(wkRow As String())
                                                                          Array.Resize(wkRow, lastC - firstC + 1)
                                                                          Return wkRow
                                                                      End Function)
                            End If
                            ' The clipboard rows are likewise cut to the selection height, so a
                            ' range selection never writes below lastR.
                            If ((lastR - firstR) + 1) < dataGrid.Length Then
                                Array.Resize(dataGrid, (lastR - firstR + 1))
                            End If
                        End If

                        ' The selection is rebuilt as cells are written, so afterwards it shows
                        ' exactly the cells the paste filled.
                        Me.ClearSelection()

                        '################################################################################################

                        For i As Integer = 0 To dataGrid.Length - 1
                            ' The whole target rectangle is cleared first, hidden and frozen cells
                            ' included. Cells the paste then leaves alone, such as rejected combo
                            ' values or unmatched check boxes, end up empty.
                            For tsttc = 0 To dataGrid(i).Length - 1
                                CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Value = Nothing
                            Next
                        Next

                        For i As Integer = 0 To dataGrid.Length - 1
                            For tsttc = 0 To dataGrid(i).Length - 1
                                ' Hidden cells and frozen rows are skipped but still use up their
                                ' clipboard field, because fields map to columns by position.
                                If CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Visible AndAlso Me.Rows(firstR + i).Frozen = False Then

                                    If TypeOf Me.Item(firstC + tsttc, firstR + i) Is DataGridViewTextBoxCell Then
                                        CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Value = dataGrid(i)(tsttc)
                                        CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Selected = True
                                        Continue For
                                    End If

                                    ' A check box becomes True only when the field contains the
                                    ' column's header text. Otherwise it keeps the Nothing it was
                                    ' cleared to. A comma-separated field is spread over the
                                    ' following columns, and each part is matched against its own
                                    ' column's header.
                                    If TypeOf Me.Item(firstC + tsttc, firstR + i) Is DataGridViewCheckBoxCell Then
                                        Dim ComboboxC() As String
                                        If InStr(dataGrid(i)(tsttc), ",") > 0 Then
                                            ComboboxC = dataGrid(i)(tsttc).Split(",")
                                            For i2 As Integer = 0 To ComboboxC.Length - 1
                                                If firstC + tsttc + i2 > Me.ColumnCount - 1 Then
                                                    Exit For
                                                End If

                                                CType(Me.Item(firstC + tsttc + i2, firstR + i), DataGridViewCell).Selected = False

                                                If InStr(ComboboxC(i2), Me.Columns(firstC + tsttc + i2).HeaderText) > 0 Then
                                                    CType(Me.Item(firstC + tsttc + i2, firstR + i), DataGridViewCell).Value = True
                                                    CType(Me.Item(firstC + tsttc + i2, firstR + i), DataGridViewCell).Selected = True
                                                End If
                                            Next
                                        Else
                                            '範囲外の列はFalseにされてしまう
                                            If dataGrid(i)(tsttc).Contains(Me.Columns(firstC + tsttc).HeaderText) Then
                                                CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Value = True
                                                CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Selected = True
                                            End If
                                        End If
                                        Continue For
                                    End If

                                    If TypeOf Me.Item(firstC + tsttc, firstR + i) Is DataGridViewComboBoxCell Then

                                        ' A combo value is written only when it matches an entry
                                        ' in the column's Items; the column comes from a TryCast,
                                        ' and Nothing fails every test.
                                        Dim wkcombo As DataGridViewComboBoxColumn = TryCast(Me.Columns(firstC + tsttc), DataGridViewComboBoxColumn)

                                        '有り
                                        If dataGrid(i)(tsttc) IsNot Nothing AndAlso wkcombo IsNot Nothing AndAlso wkcombo.Items.Contains(dataGrid(i)(tsttc)) Then
                                            CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Value = dataGrid(i)(tsttc)
                                            CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Selected = True
                                            Continue For
                                        End If

                                        '無し（範囲外の列はFalseにされてしまう）
                                        If dataGrid(i)(tsttc) IsNot Nothing AndAlso dataGrid(i)(tsttc) <> "" AndAlso wkcombo IsNot Nothing AndAlso wkcombo.Items.Contains(dataGrid(i)(tsttc)) = False Then
                                            ' An unmatched, non-empty value leaves the cell empty
                                            ' and unselected, and records this column's header for
                                            ' the warning only when none has been recorded yet.
                                            CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Selected = False
                                            If wkString = "" Then
                                                wkString = wkcombo.HeaderText
                                            End If
                                            Continue For
                                        End If

                                        'Null
                                        CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Selected = False
                                        Continue For
                                    End If
                                End If
                            Next
                        Next
                        '###########################################################################################
                        EndEdit()

                        Exit Select
                    Case 2

                        Dim cellpy As Integer

                        If Array.Exists(dataGrid, Function(wkRow As String()) (Me.ColumnCount - firstC) < wkRow.Length) Then
                            dataGrid = Array.ConvertAll(dataGrid, Function(wkRow As String())
                                                                      If wkRow.Length > Me.ColumnCount - firstC Then Array.Resize(wkRow, Me.ColumnCount - firstC)
                                                                      Return wkRow
                                                                  End Function)
                        End If

                        '行の拡張
                        If Me.Item(lastC, lastR) Is Me.Item(firstC, firstR) AndAlso Me.RowCount < firstR + dataGrid.Length Then
                            'ペーストすると列ヘッダが追加された場合にリサイズ、行削除が行われます
                            Me.RowCount = (lastR + dataGrid.Length) + 1
                        ElseIf SelectedCells.Count > measure AndAlso Not Me.Item(lastC, lastR) Is SelectedCells.Item(measure) Then
                            '範囲選択でなく、コピーデータが範囲を超えていた場合は行リサイズしない
                            If lastC <> firstC AndAlso (lastC - firstC) < dataGrid(0).Length Then
                                dataGrid = Array.ConvertAll(dataGrid, Function(wkRow As String())
                                                                          Array.Resize(wkRow, lastC - firstC + 1)
                                                                          Return wkRow
                                                                      End Function)
                            End If
                            If ((lastR - firstR) + 1) < dataGrid.Length Then
                                Array.Resize(dataGrid, (lastR - firstR + 1))
                            End If
                        End If

                        Me.ClearSelection()

                        'ペーストエリアの既存データをクリア
                        For i = 0 To dataGrid.Length - 1
                            For tsttc = 0 To dataGrid(i).Length - 1
                                CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Value = Nothing
                            Next
                        Next

                        ' Mode 2 reads Columns(7) directly, so it needs at least eight columns. A
                        ' hidden column 7 selects the first of the shift rules below.
                        If Columns(7).Visible = False Then
                            C9 = True
                        End If

                        For i = 0 To dataGrid.Length - 1
                            For sttc = 0 To dataGrid(i).Length - 1

                                cellpy = sttc

                                '列数・選択範囲別に生年月日該当の場合日付置換の可否
                                If tc = 0 AndAlso firstC + sttc = 7 AndAlso firstC < 7 AndAlso C9 <> False AndAlso Not Integer.TryParse(dataGrid(i)(sttc), FirstClipboardCount) AndAlso Not Integer.TryParse(Me.Columns(firstC + sttc).HeaderText, FirstClipboardCount) Then
                                    If dataGrid(i)(cellpy) = "" AndAlso Array.TrueForAll(dataGrid, Function(wkinside As String()) wkinside.Length > cellpy AndAlso wkinside(cellpy) = "") Then
                                        'ペーストする値がない場合は、現データのまま
                                    Else
                                        tc = 1
                                    End If
                                ElseIf tc = 0 AndAlso firstC + sttc = 7 AndAlso firstC < 7 AndAlso C9 = False AndAlso Integer.TryParse(dataGrid(i)(sttc), FirstClipboardCount) AndAlso Integer.TryParse(Me.Columns(firstC + sttc).HeaderText, FirstClipboardCount) Then
                                    tc = 2
                                ElseIf tc = 0 AndAlso firstC + sttc = 7 AndAlso firstC < 7 AndAlso C9 = False AndAlso Not Integer.TryParse(dataGrid(i)(sttc), FirstClipboardCount) AndAlso Not Integer.TryParse(Me.Columns(firstC + sttc).HeaderText, FirstClipboardCount) Then
                                    tc = 3
                                End If

                                ' Only the target column shifts; the field read stays the same.
                                ' From column 7 on, rules 1 and 3 write each field one column to
                                ' the right and rule 2 one column to the left. For example, firstC
                                ' 5 with rule 1 sends field 2 to column 8 instead of the hidden
                                ' column 7. Column 6 itself never shifts.
                                If firstC + sttc > 6 AndAlso tc = 1 Then
                                    cellpy += 1
                                ElseIf firstC + sttc > 6 AndAlso tc = 2 Then
                                    cellpy -= 1
                                ElseIf firstC + sttc > 6 AndAlso tc = 3 Then
                                    cellpy += 1
                                ElseIf firstC + sttc < 6 Then
                                    cellpy = cellpy
                                End If

                                ' A field shifted past the last column is dropped by this bound
                                ' check. Hidden target cells and frozen rows are skipped.
                                If firstC + cellpy < Me.ColumnCount AndAlso Me.Item(firstC + cellpy, firstR + i).Visible AndAlso Me.Rows(firstR + i).Frozen = False Then
                                    'ペーストエリアにデータをコピー

                                    If TypeOf Me.Item(firstC + cellpy, firstR + i) Is DataGridViewTextBoxCell Then
                                        CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Value = dataGrid(i)(sttc)
                                        CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Selected = True
                                    ElseIf TypeOf Me.Item(firstC + cellpy, firstR + i) Is DataGridViewCheckBoxCell Then

                                        'チェックボックス列内に「,」が含まれていた場合の処置

                                        If InStr(dataGrid(i)(sttc), ",") > 0 Then

                                            Dim ComboboxC() As String = dataGrid(i)(sttc).Split(",")
                                            For i9 As Integer = 0 To ComboboxC.Length - 1

                                                If firstC + cellpy + i9 > Me.ColumnCount - 1 Then
                                                    Exit For
                                                End If

                                                CType(Me.Item(firstC + cellpy + i9, firstR + i), DataGridViewCell).Selected = False

                                                If InStr(ComboboxC(i9), Me.Columns(firstC + cellpy + i9).HeaderText) > 0 Then
                                                    CType(Me.Item(firstC + cellpy + i9, firstR + i), DataGridViewCell).Value = True
                                                    CType(Me.Item(firstC + cellpy + i9, firstR + i), DataGridViewCell).Selected = True
                                                End If
                                            Next
                                        Else
                                            '範囲外の列はFalseにされてしまう
                                            If dataGrid(i)(sttc).Contains(Me.Columns(firstC + cellpy).HeaderText) Then
                                                CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Value = True
                                                CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Selected = True

                                            End If
                                        End If

                                    ElseIf TypeOf Me.Item(firstC + cellpy, firstR + i) Is DataGridViewComboBoxCell Then

                                        Dim wkmise As DataGridViewComboBoxColumn = TryCast(Me.Columns(firstC + cellpy), DataGridViewComboBoxColumn)

                                        '有り
                                        If dataGrid(i)(sttc) IsNot Nothing AndAlso wkmise IsNot Nothing AndAlso wkmise.Items.Contains(dataGrid(i)(sttc)) Then
                                            CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Value = dataGrid(i)(sttc)
                                            CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Selected = True
                                        ElseIf dataGrid(i)(sttc) IsNot Nothing AndAlso dataGrid(i)(sttc) <> "" AndAlso wkmise IsNot Nothing AndAlso wkmise.Items.Contains(dataGrid(i)(sttc)) = False Then
                                            '無し（範囲外の列はFalseにされてしまう）
                                            CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Selected = False

                                            If wkString = "" Then
                                                wkString = wkmise.HeaderText
                                            End If

                                        Else
                                            '空の場合
                                            CType(Me.Item(firstC + cellpy, firstR + i), DataGridViewCell).Selected = False
                                        End If

                                    End If

                                End If

                            Next
                        Next

                        EndEdit()

                        Exit Select

                    Case 3

                        ' Mode 3 does not grow RowCount; it only cuts rows to the columns
                        ' available from firstC.
                        If Array.Exists(dataGrid, Function(wkRow As String()) Me.ColumnCount - firstC < wkRow.Length) Then
                            dataGrid = Array.ConvertAll(dataGrid, Function(wkRow As String())
                                                                      If wkRow.Length > Me.ColumnCount - firstC Then Array.Resize(wkRow, Me.ColumnCount - firstC)
                                                                      Return wkRow
                                                                  End Function)
                        End If

                        '選択範囲の数を求める
                        Dim Blank9Flg As Boolean = False
                        Dim maxColumnIndexMD As Boolean = True, TargetCellsCount As Integer

                        If SelectedCells IsNot Nothing Then
                            TargetCellsCount = SelectedCells.Count

                            ' Blank9Flg is set when the selection stays in one column and holds
                            ' more cells than there are clipboard rows. In that case the clipboard
                            ' rows are repeated down the selection, without clearing the cells
                            ' first or clearing the selection.
                            If firstC <> lastC Then
                                maxColumnIndexMD = False
                            End If

                            If maxColumnIndexMD AndAlso dataGrid.Length < TargetCellsCount Then
                                Blank9Flg = True
                            End If
                        End If

                        If Blank9Flg Then
                            'ペースト領域が単一の場合 >>行を単一にして処理する

                            Dim OrinalRowCount As Integer = TargetCellsCount, Rr As Integer = 0

                            '行をデクリメントする
                            If OrinalRowCount > 0 Then
                                ' The clipboard block repeats Int(count / rows) + 1 times, and Rr
                                ' moves down one grid row per clipboard row. For example, a 6-cell
                                ' selection from rows 2 to 7 with 2 clipboard rows allows 4
                                ' passes. Writing stops once row 7 is reached.
                                For tc = 0 To Int(TargetCellsCount / dataGrid.Length)
                                    For i = 0 To dataGrid.Length - 1
                                        For sttcIdx As Integer = 0 To dataGrid(i).Length - 1

                                            Dim sttc As Integer = sttcIdx
                                            LastCell = sttc

                                            '列数・選択範囲別に生年月日該当の場合日付置換の可否
                                            If adit = 0 AndAlso firstC + sttc = 7 AndAlso firstC < 7 AndAlso Int32.TryParse(dataGrid(i)(sttc), FirstClipboardCount) AndAlso Int32.TryParse(Me.Columns(firstC + sttc).HeaderText, FirstClipboardCount) Then
                                                adit = 1
                                            End If

                                            If firstC + sttc > 6 AndAlso adit = 1 AndAlso sttc + 1 <= dataGrid(i).Length - 1 Then
                                                sttc += 1
                                            End If

                                            If firstC + LastCell < Me.ColumnCount AndAlso Me.Item(firstC + LastCell, firstR + Rr).Visible AndAlso Me.Rows(firstR + Rr).Frozen = False Then
                                                'ペーストエリアにデータをコピー

                                                If TypeOf Me.Item(firstC + LastCell, firstR + Rr) Is DataGridViewTextBoxCell Then
                                                    CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Value = dataGrid(i)(sttc)
                                                    CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Selected = True
                                                ElseIf TypeOf Me.Item(firstC + LastCell, firstR + Rr) Is DataGridViewCheckBoxCell Then
                                                    Dim ComboboxC() As String
                                                    If InStr(dataGrid(i)(sttc), ",") > 0 Then

                                                        ComboboxC = dataGrid(i)(sttc).Split(",")
                                                        For i9 As Integer = 0 To ComboboxC.Length - 1

                                                            If firstC + LastCell + i9 > Me.ColumnCount - 1 Then
                                                                Exit For
                                                            End If

                                                            CType(Me.Item(firstC + LastCell + i9, firstR + Rr), DataGridViewCell).Selected = False

                                                            If InStr(ComboboxC(i9), Me.Columns(firstC + LastCell + i9).HeaderText) > 0 Then
                                                                CType(Me.Item(firstC + LastCell + i9, firstR + Rr), DataGridViewCell).Value = True
                                                                CType(Me.Item(firstC + LastCell + i9, firstR + Rr), DataGridViewCell).Selected = True
                                                            End If
                                                        Next
                                                    Else
                                                        '範囲外の列はFalseにされてしまう
                                                        If dataGrid(i)(sttc).Contains(Me.Columns(firstC + LastCell).HeaderText) Then
                                                            CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Value = True
                                                            CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Selected = True
                                                        End If
                                                    End If
                                                ElseIf TypeOf Me.Item(firstC + LastCell, firstR + Rr) Is DataGridViewComboBoxCell Then

                                                    Dim wkco As DataGridViewComboBoxColumn = TryCast(Me.Columns(firstC + LastCell), DataGridViewComboBoxColumn)

                                                    '有り
                                                    If dataGrid(i)(sttc) IsNot Nothing AndAlso wkco IsNot Nothing AndAlso wkco.Items.Contains(dataGrid(i)(sttc)) Then
                                                        CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Value = dataGrid(i)(sttc)
                                                        CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Selected = True
                                                    ElseIf dataGrid(i)(sttc) IsNot Nothing AndAlso dataGrid(i)(sttc) <> "" AndAlso wkco IsNot Nothing AndAlso wkco.Items.Contains(dataGrid(i)(sttc)) = False Then
                                                        '無し（範囲外の列はFalseにされてしまう）
                                                        CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Selected = False

                                                        If wkString = "" Then
                                                            wkString = wkco.HeaderText
                                                        End If

                                                    Else
                                                        '空の場合
                                                        CType(Me.Item(firstC + LastCell, firstR + Rr), DataGridViewCell).Selected = False
                                                    End If

                                                End If

                                            End If

                                            ' This test runs after each field, so on row lastR
                                            ' only the first field of the clipboard row is written
                                            ' before the jump.
                                            If firstR + Rr = lastR Then
                                                GoTo JJJ
                                            End If

                                        Next

                                        Rr += 1

                                    Next
                                Next
                            End If
JJJ:
                        Else

                            ' Without repetition, mode 3 uses the same shrink-to-range and
                            ' clear-first steps as modes 1 and 2.
                            If Me.Item(lastC, lastR) Is Me.Item(firstC, firstR) AndAlso Me.RowCount < firstR + dataGrid.Length Then
                                'ペーストすると列ヘッダが追加された場合にリサイズ、行削除が行われます
                                Me.RowCount = (lastR + dataGrid.Length) + 1
                            ElseIf SelectedCells.Count > measure AndAlso Not Me.Item(lastC, lastR) Is SelectedCells.Item(measure) Then
                                '範囲選択でなく、コピーデータが範囲を超えていた場合は行リサイズしない
                                If lastC <> firstC AndAlso (lastC - firstC) < dataGrid(0).Length Then
                                    dataGrid = Array.ConvertAll(dataGrid, Function(wkRow As String())
                                                                              Array.Resize(wkRow, lastC - firstC + 1)
                                                                              Return wkRow
                                                                          End Function)
                                End If
                                If ((lastR - firstR) + 1) < dataGrid.Length Then
                                    Array.Resize(dataGrid, (lastR - firstR + 1))
                                End If
                            End If

                            Me.ClearSelection()

                            'ペーストエリアの既存データをクリア
                            For i = 0 To dataGrid.Length - 1
                                For tsttc = 0 To dataGrid(i).Length - 1
                                    CType(Me.Item(firstC + tsttc, firstR + i), DataGridViewCell).Value = Nothing
                                Next
                            Next

                            For i = 0 To dataGrid.Length - 1
                                For sttcIdx As Integer = 0 To dataGrid(i).Length - 1

                                    Dim sttc As Integer = sttcIdx
                                    LastCell = sttc

                                    '列数・選択範囲別に生年月日該当の場合日付置換の可否
                                    If adit = 0 AndAlso firstC + sttc = 7 AndAlso firstC < 7 AndAlso Int32.TryParse(dataGrid(i)(sttc), FirstClipboardCount) AndAlso Int32.TryParse(Me.Columns(firstC + sttc).HeaderText, FirstClipboardCount) Then
                                        adit = 1
                                    End If

                                    If firstC + sttc > 6 AndAlso adit = 1 AndAlso sttc + 1 <= dataGrid(i).Length - 1 Then
                                        sttc += 1
                                    End If

                                    If firstC + LastCell < Me.ColumnCount AndAlso Me.Item(firstC + LastCell, firstR + i).Visible AndAlso Me.Rows(firstR + i).Frozen = False Then
                                        'ペーストエリアにデータをコピー

                                        If TypeOf Me.Item(firstC + LastCell, firstR + i) Is DataGridViewTextBoxCell Then
                                            CType(Me.Item(firstC + LastCell, firstR + i), DataGridViewCell).Value = dataGrid(i)(sttc)
                                            CType(Me.Item(firstC + LastCell, firstR + i), DataGridViewCell).Selected = True
                                        ElseIf TypeOf Me.Item(firstC + LastCell, firstR + i) Is DataGridViewCheckBoxCell Then
                                            Dim ComboboxC() As String
                                            If InStr(dataGrid(i)(sttc), ",") > 0 Then

                                                ComboboxC = dataGrid(i)(sttc).Split(",")
                                                For i9 As Integer = 0 To ComboboxC.Length - 1

                                                    If firstC + LastCell + i9 > Me.ColumnCount - 1 Then
                                                        Exit For
                                                    End If

                                                    CType(Me.Item(firstC + LastCell + i9, firstR + i), DataGridViewCell).Selected = False

                                                    ' Each comma part is trimmed and compared exactly
                                                    ' with every column's header. A match sets that
                                                    ' column True in this row, whatever column the field
                                                    ' came from.
                                                    For Each wkcol As DataGridViewColumn In Columns
                                                        If Trim(ComboboxC(i9)) = wkcol.HeaderText Then
                                                            Me.Item(wkcol.Index, firstR + i).Value = True
                                                            Me.Item(wkcol.Index, firstR + i).Selected = True
                                                        End If
                                                    Next
                                                Next
                                            Else
                                                ' A single field also sets the matching column by
                                                ' header name, not the column it was aligned to. For
                                                ' example, field "B" ticks the column headed "B".
                                                For Each wkcol As DataGridViewColumn In Columns
                                                    If Trim(dataGrid(i)(sttc)) = wkcol.HeaderText Then
                                                        Me.Item(wkcol.Index, firstR + i).Value = True
                                                        Me.Item(wkcol.Index, firstR + i).Selected = True
                                                    End If
                                                Next
                                            End If
                                        ElseIf TypeOf Me.Item(firstC + LastCell, firstR + i) Is DataGridViewComboBoxCell Then

                                            Dim wkpp As DataGridViewComboBoxColumn = TryCast(Me.Columns(firstC + LastCell), DataGridViewComboBoxColumn)

                                            '有り
                                            If dataGrid(i)(sttc) IsNot Nothing AndAlso wkpp IsNot Nothing AndAlso wkpp.Items.Contains(dataGrid(i)(sttc)) Then
                                                CType(Me.Item(firstC + LastCell, firstR + i), DataGridViewCell).Value = dataGrid(i)(sttc)
                                                CType(Me.Item(firstC + LastCell, firstR + i), DataGridViewCell).Selected = True
                                            ElseIf dataGrid(i)(sttc) IsNot Nothing AndAlso dataGrid(i)(sttc) <> "" AndAlso wkpp IsNot Nothing AndAlso wkpp.Items.Contains(dataGrid(i)(sttc)) = False Then
                                                '無し（範囲外の列はFalseにされてしまう）
                                                CType(Me.Item(firstC + LastCell, firstR + i), DataGridViewCell).Selected = False

                                                If wkString = "" Then
                                                    wkString = wkpp.HeaderText
                                                End If
                                            Else
                                                CType(Me.Item(firstC + LastCell, firstR + i), DataGridViewCell).Selected = False
                                            End If

                                        End If

                                    End If

                                Next
                            Next

                        End If

                        EndEdit()

                        Exit Select
                End Select

                ' Mode 2 also only rejects combo values. The one warning names the first column
                ' whose combo list lacked a pasted value.
                If wkString <> "" Then
                    MessageBox.Show(mdi2020.Instance, "列：" & wkString & _
                                    "　において、該当するデータが見つからない項目があり、クリップボードからの貼り付けの一部が反映されなかった可能性があります。" & vbCrLf & _
                                    "データが正しく登録されているかご確認ください。", "貼り付けエラー", MessageBoxButtons.OK)
                End If

                ' Raised for any mode value, including one outside 1 to 3, where no cell is
                ' written.
                RaiseEvent Pasted()

            End If

        End If

        ' The shared ending: layout resumes, Update repaints what was invalidated, gintUpdateFlg
        ' is set to 1 and the reentry guard is released.
        Me.ResumeLayout()
        Me.Update()
        gintUpdateFlg = 1
        Pasting = False
    End Sub

    ''' <summary>貼り付けの実行時のデータチェック（画面が更新される分、遅い部分）
    ''' </summary>
    ''' <param name="DOBJ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataOBJConfirm(ByRef DOBJ As DataObject) As Boolean
        ' Rebuilds the base clipboard text. Each selected check-box cell becomes its column header
        ' when checked, and an empty field otherwise. The caller's DataObject is then replaced by
        ' a new one carrying only comma-separated and plain-text formats.
        Dim GTXT As String

        Me.SuspendLayout()

        GTXT = DOBJ.GetText
        ' The text is split into rows on LF after removing CR, then into fields on tab. For
        ' example, "H1<TAB>H2<CR><LF>x<TAB>y" gives [["H1","H2"],["x","y"]].
        Dim WORKSTR() As String = GTXT.Replace(vbCr, "").Split(vbLf)
        Dim WORKX()() As String = Array.ConvertAll(WORKSTR, Function(WWSTR As String) WWSTR.Split(vbTab))

        ' The origin is the top-left of the selection and ECC, ECR the bottom-right. Windows
        ' leaves hidden columns and rows out of the base text (Mono keeps them, empty), and a
        ' row-header field or a column-header row may come first, so each selected cell maps into
        ' WORKX by counting the columns and rows that the text holds, after those headers.
        Dim SCC As Integer = SelectedCells(0).ColumnIndex
        ' The selection's bounding box starts from the first selected cell and widens over all of
        ' them.
        Dim SCR As Integer = SelectedCells(0).RowIndex
        Dim ECC As Integer = SCC
        Dim ECR As Integer = SCR

        For Each CEL As DataGridViewCell In SelectedCells
            If CEL.ColumnIndex < SCC Then
                SCC = CEL.ColumnIndex
            End If
            If CEL.RowIndex < SCR Then
                SCR = CEL.RowIndex
            End If
            If CEL.ColumnIndex > ECC Then ECC = CEL.ColumnIndex
            If CEL.RowIndex > ECR Then ECR = CEL.RowIndex
        Next

        ' When the first text row has at least as many fields as the selection is wide, every
        ' column is counted, hidden ones included. Otherwise only visible columns are counted;
        ' rows follow the same rule.
        Dim ALLC As Boolean = WORKX(0).Length >= ECC - SCC + 1
        Dim ALLR As Boolean = WORKX.Length >= ECR - SCR + 1
        ' TXC(CI) counts the text columns from SCC up to CI - 1. For example, with SCC 2, CI 5,
        ' column 3 hidden and ALLC False, columns 2 and 4 count, giving 2. TXR does the same for
        ' rows.
        Dim TXC As Func(Of Integer, Integer) = Function(CI As Integer) Enumerable.Range(SCC, CI - SCC).Count(Function(C) ALLC OrElse Columns(C).Visible)
        Dim TXR As Func(Of Integer, Integer) = Function(RI As Integer) Enumerable.Range(SCR, RI - SCR).Count(Function(R) ALLR OrElse Rows(R).Visible)
        ' Header fields are the extra ones left over. For example, 4 fields in the first row and
        ' TXC(ECC + 1) of 3 give HDC 1, a row-header field in front. HDR counts a leading
        ' column-header row in the same way.
        Dim HDC As Integer = WORKX(0).Length - TXC(ECC + 1)
        Dim HDR As Integer = WORKX.Length - TXR(ECR + 1)

        For Each CEL As DataGridViewCell In SelectedCells
            ' Only check-box cells are rewritten. A Boolean True, or a string equal to the header,
            ' becomes the header text, and anything else becomes empty. Other cells keep the base
            ' text.
            If TypeOf CEL Is DataGridViewCheckBoxCell Then
                If TypeOf CEL.Value Is Boolean AndAlso CEL.Value = True Then
                    WORKX(HDR + TXR(CEL.RowIndex))(HDC + TXC(CEL.ColumnIndex)) = Columns(CEL.ColumnIndex).HeaderText
                Else
                    If TypeOf CEL.Value Is String AndAlso CEL.Value = Columns(CEL.ColumnIndex).HeaderText Then
                        WORKX(HDR + TXR(CEL.RowIndex))(HDC + TXC(CEL.ColumnIndex)) = Columns(CEL.ColumnIndex).HeaderText
                    Else
                        WORKX(HDR + TXR(CEL.RowIndex))(HDC + TXC(CEL.ColumnIndex)) = ""
                    End If
                End If
                Continue For
            End If
        Next

        ' Because DOBJ is ByRef, the caller's variable now points to this new object, and any
        ' other formats the base object had are gone.
        DOBJ = New DataObject

        GTXT = ""
        ' Fields are joined with commas and rows with CRLF, with no quoting, and the final CRLF is
        ' removed. PasteData splits on commas too, so a comma inside a value comes back as two
        ' fields.
        Array.ForEach(Array.ConvertAll(WORKX, Function(WWSTR As String())
                                                  Dim LINESTR As String = ""
                                                  Array.ForEach(WWSTR, Sub(CWWSTR As String) LINESTR = LINESTR & CWWSTR & ",")
                                                  Return LINESTR.Remove(LINESTR.Length - 1, 1)
                                              End Function), Sub(StrW As String)
                                                                 GTXT = GTXT & StrW & vbCrLf
                                                             End Sub)
        DOBJ.SetData(DataFormats.CommaSeparatedValue, GTXT.Remove(GTXT.Length - 2, 2))

        GTXT = ""
        ' The same rows are joined with tabs for DataFormats.Text. For example,
        ' [["a","b"],["c","d"]] becomes "a<TAB>b<CR><LF>c<TAB>d".
        Array.ForEach(Array.ConvertAll(WORKX, Function(WWSTR As String())
                                                  Dim LINESTR As String = ""
                                                  Array.ForEach(WWSTR, Sub(CWWSTR As String) LINESTR = LINESTR & CWWSTR & vbTab)
                                                  Return LINESTR.Remove(LINESTR.Length - 1, 1)
                                              End Function), Sub(StrW As String)
                                                                 GTXT = GTXT & StrW & vbCrLf
                                                             End Sub)
        DOBJ.SetData(DataFormats.Text, GTXT.Remove(GTXT.Length - 2, 2))

        Me.ResumeLayout()

    End Function

    Protected Overrides Sub OnColumnHeaderMouseDoubleClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        ' After the base handling, a double-click on the header of a check-box column passes this
        ' grid and the column index to FandS.DGVconvertALL.
        MyBase.OnColumnHeaderMouseDoubleClick(e)

        If TypeOf Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
            FandS.DGVconvertALL(Me, e.ColumnIndex)
        End If

    End Sub

End Class
