''' <summary>
''' Extends DataGridView with spreadsheet-style keyboard and wheel handling. Shift+wheel, and one
''' window message handled in WndProc, move the horizontal scroll bar in stepped amounts; Ctrl+V,
''' Ctrl+X, Ctrl+A and Delete are handled on key-up. Copying goes through GetClipboardContent, which
''' drops frozen cells from the selection and passes the base result to DataOBJConfirm, which writes
''' check-box fields as column header text and republishes the data as tab text and CSV. Pasting
''' goes through PasteData, which splits clipboard text into a grid of fields, gets the selected
''' block's corners from SColRowRange, then fills text, check-box and combo cells under one of three
''' modes. The Pasting flag and SuspendLayout/ResumeLayout bracket each paste, and the Pasted and
''' Deleted events report changed values.
''' </summary>
Public Class DBDataGridView
    Inherits DataGridView
    ''' <summary>
    ''' Row index of the last cell mouse-down or mouse-up. Mouse-down records only data cells, but
    ''' mouse-up records any row index, including -1 for a header.
    ''' </summary>
    Public Property StartingIndex As Integer
    ''' <summary>
    ''' Re-entrancy flag for PasteData: set for the whole paste and cleared in its Finally block, so
    ''' a second call made while one is running returns at once.
    ''' </summary>
    Public Property Pasting As Boolean
    ''' <summary>
    ''' True from a cell mouse-down until the following cell mouse-up. It is set before the base
    ''' handler runs, so code reacting to that mouse-down sees it as True.
    ''' </summary>
    Public Property CausedByMouse As Boolean
    ''' <summary>
    ''' Only the key handlers check this. When it is True, Ctrl+V, Ctrl+X and Delete do nothing, but
    ''' PasteData and DeleteSelection still work if called directly.
    ''' </summary>
    Public Property IsReadOnly As Boolean
    ''' <summary>
    ''' Captures the HorizontalScrollBar object once, in the constructor.
    ''' </summary>
    Public Property HSCroll As ScrollBar
    ''' <summary>
    ''' Paste mode that Ctrl+V passes to PasteData. Modes 1 to 3 are handled there; any other value
    ''' runs none of the fill code, but the paste still raises Pasted.
    ''' </summary>
    Public Property COPY_PASTE_MODE As Integer
    Private Const WM_SETREDRAW As Integer = 11
    ''' <summary>
    ''' The base procedure runs first, and the custom scroll runs after it, followed by a Refresh so
    ''' the moved columns are redrawn. Any exception raised while handling a message is caught here
    ''' and dropped, so it never reaches the message loop.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            ' Holding Ctrl+Alt skips the custom scroll, so the message goes to the base handler
            ' only.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            Else : If m.Msg = &H20E AndAlso m.HWnd = Handle AndAlso HorizontalScrollBar.Visible = True Then
                    ' Only one message number, sent to this grid's own handle while the horizontal
                    ' bar is showing, gets the extra stepped scroll.
                    MyBase.WndProc(m)
                    Call FireHScroll(m.WParam, m.LParam)
                    Refresh()
                    Return ' Handled
                End If
            End If

            MyBase.WndProc(m)
        Catch oo As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Takes the high 16 bits of wParam as an unsigned value from 0 to 65535. For example, a high
    ''' word of 120 gives nVal 120, and a high word of -120 (0xFF88) gives 65416. ChangeHScroll
    ''' treats these as right and left respectively.
    ''' </summary>
    Private Sub FireHScroll(wParam As IntPtr, lParam As IntPtr)
        Dim nVal As Long = (wParam.ToInt64 >> 16) And &HFFFF&
        Dim LSVL As Integer = HorizontalScrollBar.LargeChange

        Call ChangeHScroll(CInt(nVal))
    End Sub

    ''' <summary>
    ''' Direction comes from nVal Mod 120: zero, which includes 0 itself and any multiple of 120,
    ''' scrolls right; anything else scrolls left. The largest step of 60, 30, 5 or 1 that stays
    ''' inside the bar's limits is chosen, and HorizontalScrollingOffset is then moved by 15 on top
    ''' of that step.
    ''' </summary>
    Private Sub ChangeHScroll(ByVal nVal As Integer)
        Dim LSVL As Integer = HorizontalScrollBar.LargeChange
        If (nVal Mod 120) = 0 Then 'スクロールバー矢印
            ' A right step is allowed only if Value + LargeChange + step stays below Maximum.
            ' Example: Maximum 200, LargeChange 50, Value 100: 100+50+60 = 210 fails, 100+50+30 =
            ' 180 passes, so Value becomes 130.
            If (HorizontalScrollBar.Value + LSVL + 60) < HorizontalScrollBar.Maximum Then '大きい
                HorizontalScrollBar.Value += 60
            ElseIf (HorizontalScrollBar.Value + LSVL + 30) < HorizontalScrollBar.Maximum Then '中
                HorizontalScrollBar.Value += 30
            ElseIf (HorizontalScrollBar.Value + LSVL + 5) < HorizontalScrollBar.Maximum Then '小
                HorizontalScrollBar.Value += 5
            ElseIf (HorizontalScrollBar.Value + LSVL + 1) < HorizontalScrollBar.Maximum Then '極小
                HorizontalScrollBar.Value += 1
            End If

            ' Always applied in the right branch, even when none of the four steps fitted and
            ' Value did not change.
            HorizontalScrollingOffset += 15
        Else
            ' A left step is allowed only if Value - step stays above Minimum. Example: Minimum 0,
            ' Value 20: both 60 and 30 fail, and 20-5 = 15 passes, so Value becomes 15.
            If (HorizontalScrollBar.Value - 60) > HorizontalScrollBar.Minimum Then '大きい
                HorizontalScrollBar.Value -= 60
            ElseIf (HorizontalScrollBar.Value - 30) > HorizontalScrollBar.Minimum Then '中
                HorizontalScrollBar.Value -= 30
            ElseIf (HorizontalScrollBar.Value - 5) > HorizontalScrollBar.Minimum Then
                HorizontalScrollBar.Value -= 5
            ElseIf (HorizontalScrollBar.Value - 1) > HorizontalScrollBar.Minimum Then
                HorizontalScrollBar.Value -= 1
            End If

            ' Clamps at zero so the offset never goes negative; an offset of 15 or less becomes 0.
            If HorizontalScrollingOffset > 15 Then '0にならないように
                HorizontalScrollingOffset -= 15
            Else
                HorizontalScrollingOffset = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' With Shift as the only modifier, the wheel scrolls sideways instead of vertically, and the
    ''' base handler is not called. Ctrl+Alt, or any other modifier set, leaves the default
    ''' behaviour.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
            ' if both ctrl and alt are also pressed, bypass our code below
            MyBase.OnMouseWheel(e)
        ElseIf Control.ModifierKeys = Keys.Shift Then
            ' Wheel up (positive Delta) passes 1, and 1 Mod 120 is not zero, so the grid scrolls
            ' left. Wheel down passes 120, which scrolls right.
            If (e.Delta > 0) Then
                Call ChangeHScroll(1)
            Else
                Call ChangeHScroll(1 * 120)
            End If
        Else

            MyBase.OnMouseWheel(e)
        End If

    End Sub
    ''' <summary>
    ''' Defaults: editable, paste mode 1, double-buffered painting. The HorizontalScrollBar
    ''' reference is captured here.
    ''' </summary>
    Public Sub New()
        IsReadOnly = False
        HSCroll = HorizontalScrollBar
        COPY_PASTE_MODE = 1
        Me.DoubleBuffered = True
        ' With this mode the copied text may begin with a header row or a row-header field.
        ' DataOBJConfirm works out those leading fields before it replaces check-box values.
        ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
    End Sub
    ''' <summary>
    ''' StartingIndex is set before the base handler runs, and CausedByMouse is cleared after it, so
    ''' handlers running inside the base call still see the mouse flag as True.
    ''' </summary>
    Protected Overrides Sub OnCellMouseUp(ByVal e As DataGridViewCellMouseEventArgs)
        StartingIndex = e.RowIndex
        MyBase.OnCellMouseUp(e)
        CausedByMouse = False
    End Sub
    ''' <summary>
    ''' Read-only cells whose own style back colour is SystemColors.Control are deselected before
    ''' the base call, so SelectionChanged subscribers never see them. This filter also covers the
    ''' selection made by Ctrl+A.
    ''' </summary>
    Protected Overrides Sub OnSelectionChanged(ByVal e As System.EventArgs)
        For Each cell As DataGridViewCell In Me.SelectedCells
            If cell.ReadOnly Then
                If cell.Style.BackColor = System.Drawing.SystemColors.Control Then
                    cell.Selected = False
                End If
            End If
        Next
        MyBase.OnSelectionChanged(e)
    End Sub
    Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
        CausedByMouse = True
        MyBase.OnCellMouseDown(e)

        ' Header clicks (index -1) leave StartingIndex unchanged.
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
        StartingIndex = e.RowIndex
    End Sub
    ''' <summary>
    ''' Cells in frozen rows or frozen columns are removed from the selection before the base builds
    ''' the data. If nothing is left, the base returns Nothing; the user is shown a message box and
    ''' Nothing is returned.
    ''' </summary>
    Public Overrides Function GetClipboardContent() As DataObject
        Dim DOBJ As DataObject
        If SelectedCells IsNot Nothing AndAlso SelectedCells.Count > 0 Then
KAISI:
            '構成メンバ変化対応
            For Each cell As DataGridViewCell In SelectedCells
                If Rows(cell.RowIndex).Frozen Then
                    cell.Selected = False
                    ' Deselecting changes the selection, so the scan starts over from a fresh
                    ' SelectedCells. It ends once a full pass finds no selected cell in a frozen
                    ' row or column.
                    GoTo KAISI
                ElseIf Columns(cell.ColumnIndex).Frozen Then
                    cell.Selected = False
                    GoTo KAISI
                End If
            Next
        End If

        DOBJ = MyBase.GetClipboardContent
        If DOBJ Is Nothing Then
            MsgBox("データが格納されていません。")
            GetClipboardContent = Nothing
            Exit Function
        Else
            ' DataOBJConfirm takes the object ByRef and replaces it with a new DataObject, so the
            ' value returned here is the rewritten one and not the base result.
            Call DataOBJConfirm(DOBJ)
            GetClipboardContent = DOBJ
        End If

    End Function
    ''' <summary>
    ''' Sets each selected cell's Value to Nothing. If any assignment throws, the result is False,
    ''' and cells already cleared before the failure stay cleared.
    ''' </summary>
    Public Function DeleteSelection() As Boolean
        ' Delete text in all selected cells
        Try
            For Each cell As DataGridViewCell In SelectedCells
                cell.Value = Nothing
            Next
        Catch e As Exception
            DeleteSelection = False
            Exit Function
        End Try
        DeleteSelection = True
        Exit Function
    End Function
    ''' <summary>
    ''' Gives the top-left cell (FirstCellR, FirstCellC) and the bottom-right cell (LastCellR,
    ''' LastCellC) of the selection. Invisible cells and cells in frozen rows are deselected as a
    ''' side effect. With ignoreNothing, cells whose Value is Nothing, or is the "" literal object,
    ''' are left out of the bounds. Returns False, without writing the outputs, when nothing is
    ''' selected or no cell qualifies on a small grid.
    ''' </summary>
    Public Function SColRowRange(ByRef FirstCellR As Int32, ByRef FirstCellC As Int32, ByRef LastCellR As Int32, ByRef LastCellC As Int32, Optional ByVal ignoreNothing As Boolean = False) As Boolean
        ' Returns the top-left and bottom-right of a set of selected cells
        If SelectedCells.Count = 0 Then Return False

        Dim MaxC As Int32 = 0
        Dim MaxR As Int32 = 0
        Dim MinC As Int32 = 0
        Dim MinR As Int32 = 0
        Dim MinusFr As Boolean = True

        Dim TempCell As Integer = 0
        For Each cell As DataGridViewCell In SelectedCells
            ' Store the min and max selected cells
            TempCell = cell.RowIndex
            ' The first pass seeds MaxR and MaxC with the largest row and column over every
            ' selected cell, before any filtering. The second pass then lowers them.
            If TempCell > MaxR Then MaxR = TempCell

            TempCell = cell.ColumnIndex
            If TempCell > MaxC Then MaxC = TempCell

            ' The deselection happens here, so the second loop reads a SelectedCells collection
            ' that no longer holds these cells.
            If Not cell.Visible OrElse Rows(cell.RowIndex).Frozen Then
                cell.Selected = False
            End If
        Next


        ' In this pass the names are reversed: MinR and MinC rise to the largest qualifying row
        ' and column, while MaxR and MaxC fall to the smallest.
        For Each cell As DataGridViewCell In SelectedCells
            ' Store the min and max selected cells
            If cell.Visible AndAlso Not Rows(cell.RowIndex).Frozen AndAlso (Not ignoreNothing OrElse (cell.Value IsNot Nothing AndAlso cell.Value IsNot "")) Then
                MinusFr = False

                TempCell = cell.RowIndex
                ' Example: rows 3 to 5 and columns 2 to 4 are selected. The first pass gives MaxR
                ' 5 and MaxC 4. This pass leaves MaxR 3, MaxC 2, MinR 5 and MinC 4.
                If TempCell > MinR Then MinR = TempCell
                If TempCell < MaxR Then MaxR = TempCell

                TempCell = cell.ColumnIndex
                If TempCell > MinC Then MinC = TempCell
                If TempCell < MaxC Then MaxC = TempCell
            End If
        Next

        ' No cell qualified. If the grid has more than two rows and more than one column, the
        ' selection is reset to the single cell at column 1, row 1, and all four outputs are set
        ' to 1.
        If MinusFr Then
            If RowCount > 2 AndAlso ColumnCount > 1 Then
                ClearSelection()
                Me(1, 1).Selected = True
                FirstCellC = 1
                FirstCellR = 1
                LastCellC = 1
                LastCellR = 1
                Return True
            Else
                Return False
            End If
        Else
            ' Continuing the example, the outputs are top-left (row 3, column 2) and bottom-right
            ' (row 5, column 4).
            FirstCellC = MaxC
            FirstCellR = MaxR
            LastCellC = MinC
            LastCellR = MinR
            Return True
        End If
    End Function
    ''' <summary>
    ''' Reads the text the base produced, splits it into lines and tab fields, and overwrites each
    ''' selected check-box cell's field. A checked box, or one holding its column's header text as a
    ''' String, becomes that header text; any other check box becomes "". The grid is then written
    ''' back as a new DataObject carrying CSV and Text formats. PasteData turns header text back
    ''' into a checked box, so a copy followed by a paste keeps the checks.
    ''' </summary>
    Public Function DataOBJConfirm(ByRef DOBJ As DataObject) As Boolean
        Me.SuspendLayout()
        Dim Text As String = DOBJ.GetText
        ' CR is removed first so that splitting on LF leaves one entry per line (Mono ends rows
        ' with LF only).
        Dim strSpreadClip() As String = Text.Replace(vbCr, "").Split(vbLf)
        Dim DbByteArry As String()() = Array.ConvertAll(strSpreadClip, Function(WWSTR As String) WWSTR.Split(vbTab))
        Dim detectOrderChange As Boolean

        ' These become the smallest and largest column and row among the selected cells, the
        ' corners of the copied text. Windows leaves hidden columns and rows out of the text (Mono
        ' keeps them, empty), and a row-header field or a column-header row may come first, so a
        ' cell is found by counting the columns and rows that the text holds, after the headers.
        Dim FirstCellC As Int32 = SelectedCells(0).ColumnIndex
        Dim FirstCellR As Int32 = SelectedCells(0).RowIndex
        Dim LastCellC As Int32 = FirstCellC
        Dim LastCellR As Int32 = FirstCellR

        For Each curcell As DataGridViewCell In SelectedCells
            If curcell.ColumnIndex < FirstCellC Then FirstCellC = curcell.ColumnIndex
            If curcell.RowIndex < FirstCellR Then FirstCellR = curcell.RowIndex
            If curcell.ColumnIndex > LastCellC Then LastCellC = curcell.ColumnIndex
            If curcell.RowIndex > LastCellR Then LastCellR = curcell.RowIndex
        Next
        ' True when the first line has at least as many fields as the selection is wide, which is
        ' taken to mean hidden columns are present in the text. When it is True, TextC counts
        ' every column; when it is False, TextC counts only visible ones. AllR does the same for
        ' rows.
        Dim AllC As Boolean = DbByteArry(0).Length >= LastCellC - FirstCellC + 1
        Dim AllR As Boolean = DbByteArry.Length >= LastCellR - FirstCellR + 1
        ' TextC(ci) gives the number of text fields taken by the columns from FirstCellC up to ci
        ' - 1. TextR does the same for rows.
        Dim TextC As Func(Of Integer, Integer) = Function(ci As Integer) Enumerable.Range(FirstCellC, ci - FirstCellC).Count(Function(c) AllC OrElse Columns(c).Visible)
        Dim TextR As Func(Of Integer, Integer) = Function(ri As Integer) Enumerable.Range(FirstCellR, ri - FirstCellR).Count(Function(r) AllR OrElse Rows(r).Visible)
        ' HDC is the number of leading fields that belong to no selected column, in other words
        ' the row-header field. Example: columns 2 to 4, all visible, one header field: the line
        ' has 4 fields, AllC is True and TextC(5) = 3, so HDC = 1, and column 4 maps to field 1 +
        ' TextC(4) = 3. Another: column 3 hidden, no header: 2 fields, AllC is False, so column 4
        ' maps to field 0 + 1 = 1.
        Dim HDC As Integer = DbByteArry(0).Length - TextC(LastCellC + 1)
        Dim HDR As Integer = DbByteArry.Length - TextR(LastCellR + 1)

        For Each curcell As DataGridViewCell In SelectedCells
            ' Only check-box cells are rewritten. Every other field keeps the text the base
            ' produced.
            If TypeOf curcell Is DataGridViewCheckBoxCell Then
                If TypeOf curcell.Value Is Boolean AndAlso curcell.Value = True Then
                    DbByteArry(HDR + TextR(curcell.RowIndex))(HDC + TextC(curcell.ColumnIndex)) = Columns(curcell.ColumnIndex).HeaderText
                ElseIf TypeOf curcell.Value Is String AndAlso curcell.Value = Columns(curcell.ColumnIndex).HeaderText Then
                    DbByteArry(HDR + TextR(curcell.RowIndex))(HDC + TextC(curcell.ColumnIndex)) = Columns(curcell.ColumnIndex).HeaderText
                Else
                    DbByteArry(HDR + TextR(curcell.RowIndex))(HDC + TextC(curcell.ColumnIndex)) = ""
                End If
            End If
        Next

        ' A new object replaces the caller's one through the ByRef parameter.
        DOBJ = New DataObject

        Text = ""
        ' Each row's fields are joined with commas, rows are joined with CRLF, and the trailing
        ' CRLF is removed. Because Split always gives at least one element, every row has at least
        ' one separator to remove, and the text has at least one CRLF.
        Array.ForEach(Array.ConvertAll(DbByteArry, Function(WWSTR As String())
                                                       Dim Row As String = ""
                                                       Array.ForEach(WWSTR, Sub(CWWSTR As String) Row &= CWWSTR & ",")
                                                       Return Row.Remove(Row.Length - 1, 1)
                                                   End Function), Sub(StrW As String) Text &= StrW & vbCrLf)
        DOBJ.SetData(DataFormats.CommaSeparatedValue, Text.Remove(Text.Length - 2, 2))

        Text = ""
        ' Same layout as the CSV form but with tab separators. This is the form PasteData reads
        ' back through Clipboard.GetText.
        Array.ForEach(Array.ConvertAll(DbByteArry, Function(WWSTR As String())
                                                       Dim Row As String = ""
                                                       Array.ForEach(WWSTR, Sub(CWWSTR As String) Row &= CWWSTR & vbTab)
                                                       Return Row.Remove(Row.Length - 1, 1)
                                                   End Function), Sub(StrW As String) Text &= StrW & vbCrLf)
        DOBJ.SetData(DataFormats.Text, Text.Remove(Text.Length - 2, 2))
        Me.ResumeLayout()
        Return detectOrderChange
    End Function

    ''' <summary>
    ''' The base runs first, and shortcuts act on key release. Delete is checked separately from the
    ''' Ctrl shortcuts, so it also works while Ctrl is held.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.Control Then
            ' Uses the grid-wide COPY_PASTE_MODE rather than a mode chosen per keystroke.
            If (e.KeyCode = Keys.V) AndAlso Not IsReadOnly Then
                ' Paste Data

                Call PasteData(COPY_PASTE_MODE)
            ElseIf (e.KeyCode = Keys.X) AndAlso Not IsReadOnly Then
                If SelectedCells.Count > 0 Then
                    ' GetClipboardContent deselects frozen cells before the clearing loop runs, so
                    ' frozen cells are copied out and left unchanged.
                    Clipboard.SetDataObject(GetClipboardContent())
                    For i As Integer = 0 To SelectedCells.Count - 1
                        SelectedCells.Item(i).Value = Nothing
                    Next
                End If

            ElseIf (e.KeyCode = Keys.Z) Then
            ElseIf e.KeyCode = Keys.A Then
                ' The selection is cleared and then rebuilt, so OnSelectionChanged's read-only
                ' filter is applied to the new full selection.
                ClearSelection()
                SelectAll()
            End If
        End If

        ' Deleted is raised even when DeleteSelection returns False.
        If (e.KeyCode = Keys.Delete) AndAlso Not IsReadOnly Then
            DeleteSelection()
            RaiseEvent Deleted()
        End If
    End Sub

    ''' <summary>
    ''' Pastes clipboard text into the selection. The text is split into rows and then into fields
    ''' at every tab and comma, and the selected block's corners come from SColRowRange. The rows
    ''' are grown or the text is trimmed to fit, the target block is cleared, and values are written
    ''' from the top-left cell. Text boxes take the field as it is; check boxes become True when the
    ''' field contains the column header; combo cells take the field only if it is in the column's
    ''' Items. Cells that received a value end up selected.
    ''' </summary>
    Public Sub PasteData(ByVal PasteMode As Integer)
        ' Guards against re-entry, for example a key-up arriving while a paste is still running.
        If Pasting Then Return
        Pasting = True
        Me.SuspendLayout()
        ' The Finally block resumes layout and clears Pasting on every exit path, including the
        ' early Exit Sub statements below. Those early exits skip the Update and the flag
        ' assignment that follow the Try.
        Try
        Dim DEAD As String
        Dim DEAD2 As Boolean
        Dim PASTED As String
        Dim TEMPBYTE() As String
        Dim BYTER()() As String
        Dim MNL As Integer

        If SelectedCells IsNot Nothing AndAlso SelectedCells.Count > 0 Then
            If Clipboard.ContainsText Then
                Dim FirstColumn As Integer
                Dim FCELLR As Integer
                Dim LCELLR As Integer
                Dim LastColumn As Integer
                PASTED = ""
                DEAD = Clipboard.GetText
                ' True when every cell is selected. In that case the grid may be grown and fully
                ' reselected, just as for a single-cell selection.
                DEAD2 = AreAllCellsSelected(False)
                If DEAD.Length = 0 Then Pasting = False : Exit Sub
                ' One trailing CRLF is dropped, so the row that ends the copied text does not add
                ' an empty row.
                If DEAD.Length > 2 AndAlso DEAD(DEAD.Length - 1) = vbLf AndAlso DEAD(DEAD.Length - 2) = vbCr Then DEAD = DEAD.Remove(DEAD.Length - 2, 2)
                ' LF characters are removed before the split, so each row break leaves no LF
                ' behind in the fields. A remaining empty last row is dropped too, unless it is
                ' the only row.
                TEMPBYTE = DEAD.Replace(vbLf, "").Split(vbCrLf)
                If TEMPBYTE IsNot Nothing AndAlso TEMPBYTE.Length > 1 AndAlso TEMPBYTE(TEMPBYTE.Length - 1) = "" Then
                    Array.Resize(TEMPBYTE, TEMPBYTE.Length - 1)
                End If
                ' Every tab and every comma starts a new field, so text copied as tabs and text in
                ' CSV form both split the same way. A value that holds a comma also becomes two
                ' fields.
                BYTER = Array.ConvertAll(TEMPBYTE, Function(strs As String) strs.Split(ControlChars.Tab, ","c))

                ' Index of the last entry in SelectedCells, counted before any reselection. The
                ' clipping tests in the modes compare it with the bottom-right cell.
                Dim lastRowIndex As Integer = GetCellCount(DataGridViewElementStates.Selected) - 1
                ' If there are no usable corners, the paste ends here without raising Pasted.
                If Not SColRowRange(FCELLR, FirstColumn, LCELLR, LastColumn) Then
                    Pasting = False
                    Exit Sub
                Else
                    ' Grows the grid when the selection is a single cell or the whole grid, the
                    ' text has more rows than remain from FCELLR, and the mode is 1 or 2. Example:
                    ' FCELLR 5, 10 text rows, RowCount 12: 7 rows remain, so RowCount becomes 10 +
                    ' 5 + 1 = 16, and the corners are then reselected and measured again.
                    If (Me(LastColumn, LCELLR) Is Me(FirstColumn, FCELLR) OrElse DEAD2) AndAlso (RowCount - FCELLR < TEMPBYTE.Length) AndAlso PasteMode <= 2 Then
                        RowCount = TEMPBYTE.Length + FCELLR + 1
                        If DEAD2 Then
                            SelectAll()
                        Else
                            ClearSelection()
                            Me(FirstColumn, FCELLR).Selected = True
                            Me(LastColumn, LCELLR).Selected = True
                        End If

                        SColRowRange(FCELLR, FirstColumn, LCELLR, LastColumn)
                    ElseIf RowCount - FCELLR < TEMPBYTE.Length AndAlso PasteMode <= 3 Then
                        ' Otherwise extra text rows are cut off. Example: RowCount 12, FCELLR 5
                        ' and 10 text rows leave 7 rows of text. For modes above 3 the text is
                        ' neither grown nor cut here.
                        Array.Resize(BYTER, RowCount - FCELLR)
                    End If
                End If

                ' Mode 1 is a plain block paste. Mode 2 adds column shifts around column 7. Mode 3
                ' adds a source-field shift and repeats short text down a single-column selection.
                Select Case PasteMode
                    Case 1
                        '貼り付け始点・終点が同じ場合は選択時の始点終点を無視
                        '複数項目選択済み
                        '構成メンバ変化対応

                        If Array.Exists(BYTER, Function(strs As String()) ColumnCount - FirstColumn < strs.Length) Then
                            ' Clipboard columns past the last grid column are cut off. Every
                            ' row's width is tested, and only rows that are too wide are shortened.
                            BYTER = Array.ConvertAll(BYTER, Function(strs As String())
                                                                ' Only rows that are too wide are cut. Example:
                                                                ' ColumnCount 10 and FirstColumn 7 allow 3 fields.
                                                                If strs.Length > ColumnCount - FirstColumn Then Array.Resize(strs, ColumnCount - FirstColumn)
                                                                Return strs
                                                            End Function)
                        End If

                        ' For a single-cell start, the grid grows to fit. LCELLR equals FCELLR
                        ' here, so the new count is the start row plus the text rows plus 1.
                        If (Me(LastColumn, LCELLR) Is Me(FirstColumn, FCELLR)) AndAlso RowCount < FCELLR + BYTER.Length Then
                            RowCount = LCELLR + BYTER.Length + 1
                        ElseIf SelectedCells.Count > lastRowIndex AndAlso Me(LastColumn, LCELLR) IsNot SelectedCells(lastRowIndex) Then
                            If LastColumn <> FirstColumn AndAlso Array.Exists(BYTER, Function(strs As String()) LastColumn - FirstColumn < strs.Length) Then
                                BYTER = Array.ConvertAll(BYTER, Function(strs As String())
                                                                    If strs.Length > LastColumn - FirstColumn + 1 Then Array.Resize(strs, LastColumn - FirstColumn + 1)
                                                                    Return strs
                                                                End Function)
                            End If
                            If LCELLR - FCELLR + 1 < BYTER.Length Then
                                Array.Resize(BYTER, LCELLR - FCELLR + 1)
                            End If
                        End If

                        '貼り付け始点から
                        ClearSelection()

                        '範囲内を削除
                        For i As Integer = 0 To BYTER.Length - 1
                            ' Every cell in the target block is emptied first, including hidden
                            ' cells and cells in frozen rows, which are then skipped when writing.
                            ' Cells whose field goes unused therefore stay empty rather than
                            ' keeping their old values.
                            For j As Integer = 0 To BYTER(i).Length - 1
                                '一応除外するよう
                                Me(FirstColumn + j, FCELLR + i).Value = Nothing
                            Next
                        Next
                        ' A cell ends up selected only if it received a value, so after the paste
                        ' the selection shows which cells took data.
                        For i As Integer = 0 To BYTER.Length - 1
                            For j As Integer = 0 To BYTER(i).Length - 1
                                ' Hidden columns and frozen rows are skipped, but their fields
                                ' still use up a position, so later fields keep their own columns.
                                If Me(FirstColumn + j, FCELLR + i).Visible AndAlso Not Rows(FCELLR + i).Frozen Then
                                    If TypeOf Me(FirstColumn + j, FCELLR + i) Is DataGridViewTextBoxCell Then
                                        Me(FirstColumn + j, FCELLR + i).Value = BYTER(i)(j)
                                        Me(FirstColumn + j, FCELLR + i).Selected = True
                                    ElseIf TypeOf Me(FirstColumn + j, FCELLR + i) Is DataGridViewCheckBoxCell Then
                                        If InStr(BYTER(i)(j), ",") > 0 Then 'ピンポイントチェック
                                            Dim LLxx() As String = BYTER(i)(j).Split(","c)
                                            For k As Integer = 0 To LLxx.Length - 1
                                                If FirstColumn + j + k > (ColumnCount - 1) Then
                                                    Exit For
                                                End If
                                                Me(FirstColumn + j + k, FCELLR + i).Selected = False
                                                ' Each comma-separated piece goes to the next column
                                                ' to the right, stopping at the last column. A piece
                                                ' checks its box when it contains that column's
                                                ' header text.
                                                If InStr(LLxx(k), Columns(FirstColumn + j + k).HeaderText) > 0 Then
                                                    Me(FirstColumn + j + k, FCELLR + i).Value = True
                                                    Me(FirstColumn + j + k, FCELLR + i).Selected = True
                                                End If
                                            Next
                                        Else
                                            ' A field holding the header text, as DataOBJConfirm
                                            ' writes it, checks the box. Check boxes are never set
                                            ' False here; an unmatched one stays as it was
                                            ' cleared.
                                            If BYTER(i)(j).Contains(Columns(FirstColumn + j).HeaderText) Then
                                                Me(FirstColumn + j, FCELLR + i).Value = True
                                                Me(FirstColumn + j, FCELLR + i).Selected = True
                                            End If
                                        End If
                                    ElseIf TypeOf Me(FirstColumn + j, FCELLR + i) Is DataGridViewComboBoxCell Then
                                        ' The cell takes the value only if the column's Items
                                        ' already contains the text. A non-empty value that is
                                        ' missing from the list leaves the cell empty, and the
                                        ' first such column's header is stored in PASTED for the
                                        ' warning shown after the paste.
                                        Dim ColuCom As DataGridViewComboBoxColumn = TryCast(Me.Columns(FirstColumn + j), DataGridViewComboBoxColumn)
                                        If BYTER(i)(j) IsNot Nothing AndAlso ColuCom IsNot Nothing AndAlso ColuCom.Items.Contains(BYTER(i)(j)) Then
                                            Me(FirstColumn + j, FCELLR + i).Value = BYTER(i)(j)
                                            Me(FirstColumn + j, FCELLR + i).Selected = True
                                        ElseIf BYTER(i)(j) IsNot Nothing AndAlso BYTER(i)(j) <> "" AndAlso ColuCom IsNot Nothing AndAlso Not ColuCom.Items.Contains(BYTER(i)(j)) Then
                                            Me(FirstColumn + j, FCELLR + i).Selected = False
                                            If PASTED = "" Then
                                                PASTED = ColuCom.HeaderText
                                            End If
                                        Else
                                            Me(FirstColumn + j, FCELLR + i).Selected = False
                                        End If
                                    End If
                                End If
                            Next
                        Next

                        ' Commits any cell edit that is still open, so the pasted values are
                        ' stored.
                        Me.EndEdit()
                    ' The width test looks only at the first row. When that row is too wide,
                    ' Array.Resize sets every row to exactly that width, so shorter rows are
                    ' padded with Nothing fields.
                    Case 2
                        '強制型数字貼り付け
                        '貼り付け始点・終点が同じ場合は選択時の始点終点を無視
                        '複数項目選択済み

                        Dim ColumnIndex As Integer
                        Dim HiddenCol As Boolean
                        Dim ONEM As Integer
                        If ColumnCount - FirstColumn < BYTER(0).Length Then
                            BYTER = Array.ConvertAll(BYTER, Function(strs As String())
                                                                Array.Resize(strs, ColumnCount - FirstColumn)
                                                                Return strs
                                                            End Function)
                        End If

                        ' Same growth and block-clipping rules as mode 1, except that the
                        ' SelectedCells count test uses >= instead of >.
                        If (Me(LastColumn, LCELLR) Is Me(FirstColumn, FCELLR)) AndAlso RowCount < FCELLR + BYTER.Length Then
                            RowCount = LCELLR + BYTER.Length + 1
                        ElseIf SelectedCells.Count >= lastRowIndex AndAlso Me(LastColumn, LCELLR) IsNot SelectedCells(lastRowIndex) Then
                            If LastColumn <> FirstColumn AndAlso LastColumn - FirstColumn < BYTER(0).Length Then
                                BYTER = Array.ConvertAll(BYTER, Function(strs As String())
                                                                    Array.Resize(strs, LastColumn - FirstColumn + 1)
                                                                    Return strs
                                                                End Function)
                            End If
                            If LCELLR - FCELLR + 1 < BYTER.Length Then
                                Array.Resize(BYTER, LCELLR - FCELLR + 1)
                            End If
                        End If

                        '貼り付け始点から
                        ClearSelection()

                        '範囲内を削除
                        For i As Integer = 0 To BYTER.Length - 1
                            For j As Integer = 0 To BYTER(i).Length - 1
                                '一応除外するよう
                                Me(FirstColumn + j, FCELLR + i).Value = Nothing
                            Next
                        Next
                        ' This mode reads Columns(7) directly, so the grid needs at least eight
                        ' columns whenever mode 2 runs.
                        If Not Columns(7).Visible Then HiddenCol = True

                        For i As Integer = 0 To BYTER.Length - 1
                            For j As Integer = 0 To BYTER(i).Length - 1
                                ColumnIndex = j
                                ' ONEM is fixed once, at the first field that lands on column 7
                                ' when the paste starts left of it. If column 7 is hidden and
                                ' neither the field nor the column 7 header parses as an integer,
                                ' ONEM becomes 1, unless that field and the same field in every
                                ' row are all empty, in which case the test runs again on the next
                                ' row.
                                If ONEM = 0 AndAlso FirstColumn + j = 7 AndAlso FirstColumn < 7 AndAlso HiddenCol = True Then
                                    If Integer.TryParse(BYTER(i)(j), MNL) Then 'または明細数量行が数量1だった
                                    ElseIf Integer.TryParse(Columns(FirstColumn + j).HeaderText, MNL) Then
                                    Else
                                        'もしコピー範囲に数量0が連続してなければコピー終わり
                                        If BYTER(i)(ColumnIndex) = "" AndAlso Array.TrueForAll(BYTER, (Function(wkinside As String()) wkinside.Length > ColumnIndex AndAlso
                                                                                                                wkinside(ColumnIndex) = "")) Then
                                        Else
                                            ONEM = 1
                                        End If
                                    End If
                                ElseIf ONEM = 0 AndAlso FirstColumn + j = 7 AndAlso FirstColumn < 7 AndAlso HiddenCol = False AndAlso Integer.TryParse(BYTER(i)(j), MNL) AndAlso Integer.TryParse(Columns(FirstColumn + j).HeaderText, MNL) Then
                                    ' Column 7 is visible and both the field and the header are
                                    ' integers. ONEM 2 moves each later field one column to the
                                    ' left.
                                    ONEM = 2
                                ElseIf ONEM = 0 AndAlso FirstColumn + j = 7 AndAlso FirstColumn < 7 AndAlso HiddenCol = False AndAlso Integer.TryParse(BYTER(i)(j), MNL) = False AndAlso Integer.TryParse(Columns(FirstColumn + j).HeaderText, MNL) = False Then
                                    ' Column 7 is visible and neither value is an integer. When
                                    ' only one of the two parses, ONEM stays 0 and no shift
                                    ' applies.
                                    ONEM = 3
                                End If

                                ' Only the target column moves; the source field is still j.
                                ' Example: FirstColumn 5 and ONEM 1: field 2, which would land on
                                ' column 7, goes to column 8. With ONEM 2 it goes to column 6,
                                ' replacing what field 1 wrote there.
                                If FirstColumn + j > 6 AndAlso ONEM = 1 Then '選択されていない項目は列がずれる場合
                                    ColumnIndex += 1
                                ElseIf FirstColumn + j > 6 AndAlso ONEM = 2 Then
                                    ColumnIndex -= 1
                                ElseIf FirstColumn + j > 6 AndAlso ONEM = 3 Then
                                    ColumnIndex += 1
                                End If

                                ' Fields shifted past the last column are dropped.
                                If FirstColumn + ColumnIndex < ColumnCount AndAlso Me(FirstColumn + ColumnIndex, FCELLR + i).Visible AndAlso Not Rows(FCELLR + i).Frozen Then
                                    If TypeOf Me(FirstColumn + ColumnIndex, FCELLR + i) Is DataGridViewTextBoxCell Then
                                        Me(FirstColumn + ColumnIndex, FCELLR + i).Value = BYTER(i)(j)
                                        Me(FirstColumn + ColumnIndex, FCELLR + i).Selected = True
                                    ElseIf TypeOf Me(FirstColumn + ColumnIndex, FCELLR + i) Is DataGridViewCheckBoxCell Then
                                        If InStr(BYTER(i)(j), ",") > 0 Then 'ピンポイントチェック
                                            Dim LLxx() As String = BYTER(i)(j).Split(","c)
                                            For k As Integer = 0 To LLxx.Length - 1
                                                If FirstColumn + ColumnIndex + k > (ColumnCount - 1) Then
                                                    Exit For
                                                End If
                                                Me(FirstColumn + ColumnIndex + k, FCELLR + i).Selected = False
                                                If InStr(LLxx(k), Columns(FirstColumn + ColumnIndex + k).HeaderText) > 0 Then
                                                    Me(FirstColumn + ColumnIndex + k, FCELLR + i).Value = True
                                                    Me(FirstColumn + ColumnIndex + k, FCELLR + i).Selected = True
                                                End If
                                            Next
                                        Else
                                            If BYTER(i)(j).Contains(Columns(FirstColumn + ColumnIndex).HeaderText) Then
                                                Me(FirstColumn + ColumnIndex, FCELLR + i).Value = True
                                                Me(FirstColumn + ColumnIndex, FCELLR + i).Selected = True
                                            End If
                                        End If
                                    ElseIf TypeOf Me(FirstColumn + ColumnIndex, FCELLR + i) Is DataGridViewComboBoxCell Then
                                        Dim ColuCom As DataGridViewComboBoxColumn = TryCast(Me.Columns(FirstColumn + ColumnIndex), DataGridViewComboBoxColumn)
                                        If BYTER(i)(j) IsNot Nothing AndAlso ColuCom IsNot Nothing AndAlso ColuCom.Items.Contains(BYTER(i)(j)) Then
                                            Me(FirstColumn + ColumnIndex, FCELLR + i).Value = BYTER(i)(j)
                                            Me(FirstColumn + ColumnIndex, FCELLR + i).Selected = True
                                        ElseIf BYTER(i)(j) IsNot Nothing AndAlso BYTER(i)(j) <> "" AndAlso ColuCom IsNot Nothing AndAlso Not ColuCom.Items.Contains(BYTER(i)(j)) Then
                                            Me(FirstColumn + ColumnIndex, FCELLR + i).Selected = False
                                            If PASTED = "" Then
                                                PASTED = ColuCom.HeaderText
                                            End If
                                        Else
                                            Me(FirstColumn + ColumnIndex, FCELLR + i).Selected = False
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        Me.EndEdit()
                    ' Mode 3 trims width like mode 1. It then either repeats the text down a
                    ' single-column selection or pastes one block with a source-field shift.
                    Case 3
                        '+-数量のみ連続する空セル無視貼り付け
                        '構成メンバ変化対応
                        If Array.Exists(BYTER, Function(strs As String()) ColumnCount - FirstColumn < strs.Length) Then
                            BYTER = Array.ConvertAll(BYTER, Function(strs As String())
                                                                If strs.Length > ColumnCount - FirstColumn Then Array.Resize(strs, ColumnCount - FirstColumn)
                                                                Return strs
                                                            End Function)
                        End If

                        Dim BOOM_BOOM As Boolean = False
                        Dim BOO_BOO As Boolean = True
                        Dim BOOM As Integer
                        If Not SelectedCells Is Nothing Then
                            BOOM = SelectedCells.Count
                            If Not FirstColumn = LastColumn Then BOO_BOO = False
                            ' Repeating applies only when the selection is one column wide and has
                            ' more cells than the text has rows.
                            If BOO_BOO AndAlso BYTER.Length < BOOM Then BOOM_BOOM = True
                        End If

                        If BOOM_BOOM Then
                            Dim yyy As Integer = 0
                            Dim LOOP_O As Integer = BOOM
                            If LOOP_O > 0 Then
                                ' Repeats the text rows one after another down the selection, with
                                ' yyy counting the target rows. Example: 5 selected cells in rows
                                ' 2 to 6 and 2 text rows: kk runs 0 to 2, and the fill stops at
                                ' row 6. In this branch the targets are not cleared beforehand and
                                ' the selection is not reset.
                                For kk As Integer = 0 To Int(BOOM / BYTER.Length)
                                    For i As Integer = 0 To BYTER.Length - 1
                                        For j As Integer = 0 To BYTER(i).Length - 1
                                            Dim OOY As Integer = j
                                            Dim P1 As Integer = OOY
                                            ' In VB a local declared with no initializer is not
                                            ' reset on each pass through the loop, so once TOM_TOM
                                            ' becomes 1 it stays 1 for the rest of the paste.
                                            Dim TOM_TOM As Integer

                                            If TOM_TOM = 0 AndAlso FirstColumn + j = 7 AndAlso FirstColumn < 7 Then
                                                If Integer.TryParse(BYTER(i)(j), MNL) AndAlso Integer.TryParse(Columns(FirstColumn + j).HeaderText, MNL) Then
                                                    TOM_TOM = 1
                                                End If
                                            End If
                                            ' Here the source moves rather than the target: from
                                            ' column 7 onward, column P1 takes field j+1, except
                                            ' for the last field, which keeps its own. Example:
                                            ' FirstColumn 5 with fields a, b, c, d: columns 5 to 8
                                            ' get a, b, d, d.
                                            If FirstColumn + j > 6 AndAlso TOM_TOM = 1 Then '選択されていない項目は列がずれる場合
                                                If Not j + 1 > BYTER(i).Length - 1 Then
                                                    OOY += 1
                                                End If
                                            End If

                                            If FirstColumn + P1 < ColumnCount AndAlso Me(FirstColumn + P1, FCELLR + yyy).Visible AndAlso Not Rows(FCELLR + yyy).Frozen Then
                                                If TypeOf Me(FirstColumn + P1, FCELLR + yyy) Is DataGridViewTextBoxCell Then
                                                    Me(FirstColumn + P1, FCELLR + yyy).Value = BYTER(i)(OOY)
                                                    Me(FirstColumn + P1, FCELLR + yyy).Selected = True
                                                ElseIf TypeOf Me(FirstColumn + P1, FCELLR + yyy) Is DataGridViewCheckBoxCell Then
                                                    If InStr(BYTER(i)(OOY), ",") > 0 Then 'ピンポイントチェック
                                                        Dim LLxx() As String = BYTER(i)(OOY).Split(","c)
                                                        For k As Integer = 0 To LLxx.Length - 1
                                                            If FirstColumn + P1 + k > (ColumnCount - 1) Then
                                                                Exit For
                                                            End If
                                                            Me(FirstColumn + P1 + k, FCELLR + yyy).Selected = False
                                                            If InStr(LLxx(k), Columns(FirstColumn + P1 + k).HeaderText) > 0 Then
                                                                Me(FirstColumn + P1 + k, FCELLR + yyy).Value = True
                                                                Me(FirstColumn + P1 + k, FCELLR + yyy).Selected = True
                                                            End If
                                                        Next
                                                    Else
                                                        If BYTER(i)(OOY).Contains(Columns(FirstColumn + P1).HeaderText) Then
                                                            Me(FirstColumn + P1, FCELLR + yyy).Value = True
                                                            Me(FirstColumn + P1, FCELLR + yyy).Selected = True
                                                        End If
                                                    End If
                                                ElseIf TypeOf Me(FirstColumn + P1, FCELLR + yyy) Is DataGridViewComboBoxCell Then
                                                    Dim ColuCom As DataGridViewComboBoxColumn = TryCast(Me.Columns(FirstColumn + P1), DataGridViewComboBoxColumn)
                                                    If BYTER(i)(OOY) IsNot Nothing AndAlso ColuCom IsNot Nothing AndAlso ColuCom.Items.Contains(BYTER(i)(OOY)) Then
                                                        Me(FirstColumn + P1, FCELLR + yyy).Value = BYTER(i)(OOY)
                                                        Me(FirstColumn + P1, FCELLR + yyy).Selected = True
                                                    ElseIf BYTER(i)(OOY) IsNot Nothing AndAlso BYTER(i)(OOY) <> "" AndAlso ColuCom IsNot Nothing AndAlso Not ColuCom.Items.Contains(BYTER(i)(OOY)) Then
                                                        Me(FirstColumn + P1, FCELLR + yyy).Selected = False
                                                        If PASTED = "" Then
                                                            PASTED = ColuCom.HeaderText
                                                        End If
                                                    Else
                                                        Me(FirstColumn + P1, FCELLR + yyy).Selected = False
                                                    End If
                                                End If
                                            End If
                                            ' The repeat ends as soon as a field is written for
                                            ' the bottom selected row, even if the text rows are
                                            ' only partly used.
                                            If FCELLR + yyy = LCELLR Then
                                                GoTo ENDE
                                            End If
                                        Next
                                        ' One text row goes to each target row, and the text
                                        ' restarts when the kk loop begins its next pass.
                                        yyy += 1
                                    Next
                                Next
ENDE:
                            End If
                        Else

                            '貼り付け始点・終点が同じ場合は選択時の始点終点を無視
                            '複数項目選択済み
                            If (Me(LastColumn, LCELLR) Is Me(FirstColumn, FCELLR)) AndAlso RowCount < FCELLR + BYTER.Length Then
                                ' The non-repeating branch uses the same growth, clipping and
                                ' clearing rules as mode 1.
                                RowCount = LCELLR + BYTER.Length + 1
                            ElseIf SelectedCells.Count > lastRowIndex AndAlso Me(LastColumn, LCELLR) IsNot SelectedCells(lastRowIndex) Then
                                If LastColumn <> FirstColumn AndAlso Array.Exists(BYTER, Function(strs As String()) LastColumn - FirstColumn < strs.Length) Then
                                    BYTER = Array.ConvertAll(BYTER, Function(strs As String())
                                                                        If strs.Length > LastColumn - FirstColumn + 1 Then Array.Resize(strs, LastColumn - FirstColumn + 1)
                                                                        Return strs
                                                                    End Function)
                                End If
                                If LCELLR - FCELLR + 1 < BYTER.Length Then
                                    Array.Resize(BYTER, LCELLR - FCELLR + 1)
                                End If
                            End If

                            '貼り付け始点から
                            ClearSelection()

                            '範囲内を削除
                            For i As Integer = 0 To BYTER.Length - 1
                                For j As Integer = 0 To BYTER(i).Length - 1
                                    '一応除外するよう
                                    Me(FirstColumn + j, FCELLR + i).Value = Nothing
                                Next
                            Next

                            ' Same cell-type handling as mode 1, with OOY as the source field and
                            ' P1 as the target offset.
                            For i As Integer = 0 To BYTER.Length - 1
                                For j As Integer = 0 To BYTER(i).Length - 1
                                    Dim OOY As Integer = j
                                    Dim P1 As Integer = OOY
                                    Dim TOM_TOM As Integer

                                    If TOM_TOM = 0 AndAlso FirstColumn + j = 7 AndAlso FirstColumn < 7 Then
                                        If Integer.TryParse(BYTER(i)(j), MNL) AndAlso Integer.TryParse(Columns(FirstColumn + j).HeaderText, MNL) Then
                                            TOM_TOM = 1
                                        End If
                                    End If
                                    If FirstColumn + j > 6 AndAlso TOM_TOM = 1 Then '選択されていない項目は列がずれる場合
                                        If Not j + 1 > BYTER(i).Length - 1 Then
                                            OOY += 1
                                        End If
                                    End If

                                    If FirstColumn + P1 < ColumnCount AndAlso Me(FirstColumn + P1, FCELLR + i).Visible AndAlso Not Rows(FCELLR + i).Frozen Then
                                        If TypeOf Me(FirstColumn + P1, FCELLR + i) Is DataGridViewTextBoxCell Then
                                            Me(FirstColumn + P1, FCELLR + i).Value = BYTER(i)(OOY)
                                            Me(FirstColumn + P1, FCELLR + i).Selected = True
                                        ElseIf TypeOf Me(FirstColumn + P1, FCELLR + i) Is DataGridViewCheckBoxCell Then
                                            If InStr(BYTER(i)(OOY), ",") > 0 Then 'ピンポイントチェック
                                                Dim LLxx() As String = BYTER(i)(OOY).Split(","c)
                                                For k As Integer = 0 To LLxx.Length - 1
                                                    If FirstColumn + P1 + k > (ColumnCount - 1) Then
                                                        Exit For
                                                    End If
                                                    Me(FirstColumn + P1 + k, FCELLR + i).Selected = False
                                                    If InStr(LLxx(k), Columns(FirstColumn + P1 + k).HeaderText) > 0 Then
                                                        Me(FirstColumn + P1 + k, FCELLR + i).Value = True
                                                        Me(FirstColumn + P1 + k, FCELLR + i).Selected = True
                                                    End If
                                                Next
                                            Else
                                                If BYTER(i)(OOY).Contains(Columns(FirstColumn + P1).HeaderText) Then
                                                    Me(FirstColumn + P1, FCELLR + i).Value = True
                                                    Me(FirstColumn + P1, FCELLR + i).Selected = True
                                                End If
                                            End If
                                        ElseIf TypeOf Me(FirstColumn + P1, FCELLR + i) Is DataGridViewComboBoxCell Then
                                            Dim ColuCom As DataGridViewComboBoxColumn = TryCast(Me.Columns(FirstColumn + P1), DataGridViewComboBoxColumn)
                                            If BYTER(i)(OOY) IsNot Nothing AndAlso ColuCom IsNot Nothing AndAlso ColuCom.Items.Contains(BYTER(i)(OOY)) Then
                                                Me(FirstColumn + P1, FCELLR + i).Value = BYTER(i)(OOY)
                                                Me(FirstColumn + P1, FCELLR + i).Selected = True
                                            ElseIf BYTER(i)(OOY) IsNot Nothing AndAlso BYTER(i)(OOY) <> "" AndAlso ColuCom IsNot Nothing AndAlso Not ColuCom.Items.Contains(BYTER(i)(OOY)) Then
                                                Me(FirstColumn + P1, FCELLR + i).Selected = False
                                                If PASTED = "" Then
                                                    PASTED = ColuCom.HeaderText
                                                End If
                                            Else
                                                Me(FirstColumn + P1, FCELLR + i).Selected = False
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Me.EndEdit()
                End Select

                ' One warning names only the first combo column whose text was missing from its
                ' item list, even when several columns had misses.
                If PASTED <> "" Then
                    Call MsgBox("列：" & PASTED & "　において、該当するデータが見つからない項目があり、クリップボードからの貼り付けの一部が反映されなかった可能性があります。" & vbCrLf & "データが正しく登録されているかご確認ください。", , "貼り付けエラー")
                End If

                ' Raised only when a paste actually ran: cells were selected, the clipboard held
                ' non-empty text, and the corners were found.
                RaiseEvent Pasted()
            End If
        End If
        Finally
            ' Runs on every exit from the Try, so the grid's layout is never left suspended.
            Me.ResumeLayout()
            Pasting = False
        End Try
        ' Forces a repaint, then sets gintUpdateFlg on filedefine to 1. Neither happens after the
        ' early exits inside the Try.
        Me.Update()
        filedefine.gintUpdateFlg = 1
    End Sub
    ''' <summary>
    ''' Raised at the end of a paste that ran; cell values may have changed.
    ''' </summary>
    Public Event Pasted()
    ''' <summary>
    ''' Raised after the Delete key clears the selection, even when the clear failed partway.
    ''' </summary>
    Public Event Deleted()
End Class
