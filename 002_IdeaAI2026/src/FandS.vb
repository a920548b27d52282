' Shared Windows Forms helpers for clearing picture surfaces, wiring mouse handlers through whole
' control trees, formatting and scaling grids, pasting clipboard text into grids, building drag
' cursors, GDI+ drawing shortcuts, font factories and scroll-bar stepping. The grid sizing methods
' and CFontSize all divide or multiply by Define.GSngSysFntHRatio, so they scale together. Each
' paste method first calls DGVClipPrepare to turn the clipboard into row strings. DGVHead marks
' row 0 as a frozen header, and both paste methods then move a paste that starts there down to row
' 1. IcnMakeT2 fills the two cursors Define.PictIcnDrg and Define.PictIcnDrg2.
Imports System.Drawing.Imaging
Imports System.Runtime.CompilerServices

Public Module FandS
    Public CurBring As Cursor
    Public CURico As Icon
    Public Function ClsP(ByVal PicBox As PictureBox) As Boolean
        ' Bitmap cannot be built with a zero size, so a collapsed box is left as it is and False
        ' tells the caller nothing was cleared.
        If PicBox.Width > 0 And PicBox.Height > 0 Then
            '##Width、Height正常時
            If PicBox.Image Is Nothing = False Then
                ' The old image is disposed before it is replaced, because assigning a new Image
                ' does not release the previous bitmap's GDI resources.
                PicBox.Image.Dispose()
            End If
            ' The new bitmap is blank and the size of the box, so later drawing on it maps
            ' one-to-one onto the control's client pixels.
            PicBox.Image = New Bitmap(PicBox.Width, PicBox.Height)
            ClsP = True
        Else
            '##Width or Height = 0のとき　クリアせず終わる
            ClsP = False
        End If
    End Function

    ''' <summary>
    ''' Recurses into children before touching targetCnt itself, so a call on a form reaches every
    ''' nested control once. Controls added after the call get no handler. RemoveHandler on a
    ''' delegate that was never attached does nothing, so the first call is harmless.
    ''' </summary>
    Public Sub MouseUpComplete(ByVal targetCnt As Control, ByVal meh As MouseEventHandler)
        If targetCnt.Controls Is Nothing = False AndAlso targetCnt.Controls.Count > 0 Then
            For Each cc As Control In targetCnt.Controls : MouseUpComplete(cc, meh) : Next
        End If
        RemoveHandler targetCnt.MouseUp, meh
        AddHandler targetCnt.MouseUp, meh
        '複数回おなじイベントが起動しないように、一度外してから所定イベントを割当ます。
        '複数回イベントが連続発生しないように
    End Sub

    ''' <summary>
    ''' Same recursive remove-then-add walk as MouseUpComplete, applied to MouseEnter with a plain
    ''' EventHandler.
    ''' </summary>
    Public Sub MouseEnterComplete(ByVal targetCnt As Control, ByVal meh As EventHandler)
        If targetCnt.Controls Is Nothing = False AndAlso targetCnt.Controls.Count > 0 Then
            For Each cc As Control In targetCnt.Controls : MouseEnterComplete(cc, meh) : Next
        End If
        RemoveHandler targetCnt.MouseEnter, meh
        AddHandler targetCnt.MouseEnter, meh
        '複数回おなじイベントが起動しないように、一度外してから所定イベントを割当ます。
        '複数回イベントが連続発生しないように
    End Sub

    ''' <summary>
    ''' Same recursive walk for MouseWheel. Every nested control receives the wheel handler, so the
    ''' wheel works wherever focus sits.
    ''' </summary>
    Public Sub MouseWheelComplete(ByVal targetCnt As Control, ByVal meh As MouseEventHandler)
        If targetCnt.Controls Is Nothing = False AndAlso targetCnt.Controls.Count > 0 Then
            For Each cc As Control In targetCnt.Controls : MouseWheelComplete(cc, meh) : Next
        End If
        RemoveHandler targetCnt.MouseWheel, meh
        AddHandler targetCnt.MouseWheel, meh
        '複数回おなじイベントが起動しないように、一度外してから所定イベントを割当ます。
        '複数回イベントが連続発生しないように
    End Sub

    ''' <summary>
    ''' Same recursive walk for MouseHover with a plain EventHandler.
    ''' </summary>
    Public Sub MouseHoverComplete(ByVal targetCnt As Control, ByVal meh As EventHandler)
        If targetCnt.Controls Is Nothing = False AndAlso targetCnt.Controls.Count > 0 Then
            For Each cc As Control In targetCnt.Controls : MouseHoverComplete(cc, meh) : Next
        End If
        RemoveHandler targetCnt.MouseHover, meh
        AddHandler targetCnt.MouseHover, meh
        '複数回おなじイベントが起動しないように、一度外してから所定イベントを割当ます。
        '複数回イベントが連続発生しないように
    End Sub

    ''' <summary>
    ''' XPos and YPos of -1 leave the dialog at its default position. Cancel returns an empty
    ''' string, which passes through the replacements unchanged.
    ''' </summary>
    Public Function InhInputBox(Prompt As String, Optional Title As String = "", Optional DefaultResponse As String = "", Optional XPos As Integer = -1, Optional YPos As Integer = -1) As String
        InhInputBox = InputBox(Prompt, Title, DefaultResponse, XPos, YPos)
        ' Removes carriage returns, line feeds and double quotes, so the answer stays on one line
        ' and holds no quote character. For example, typing 'ab"c' returns 'abc'.
        Return InhInputBox.Replace(vbCr, "").Replace(vbLf, "").Replace(ControlChars.Quote, "")
    End Function

    Public Function SentakuStrings(Sno As Integer) As String
        ' Only indices 1 to Sentaku.Length - 1 are accepted, so entry 0 is never read. For any
        ' other Sno nothing is assigned and the function returns Nothing.
        If Sno > 0 AndAlso Define.Sentaku.Length > 1 AndAlso Sno <= Define.Sentaku.Length - 1 Then
            Dim ans As String = ""
            ' Concatenates, with no separator, the strName of the Class_Renamed entry that each
            ' CRLT element points to through intC, in array order. For example, intC values 2 and
            ' 5 give Class_Renamed(2).strName followed by Class_Renamed(5).strName.
            Array.ForEach(Define.Sentaku(Sno).CRLT, Sub(tbCRLT) ans += Define.Class_Renamed(tbCRLT.intC).strName)
            SentakuStrings = ans
        End If
    End Function

    ''' <summary>
    ''' Turns the top-left cursor-sized square of DIcn into two cursors: a plain one, kept in NIcn
    ''' and Define.PictIcnDrg, and one with two red arrows, kept in Define.PictIcnDrg2. DIcn is
    ''' drawn on and then disposed, so the caller must not use the bitmap afterwards.
    ''' </summary>
    Public Sub IcnMakeT2(ByRef NIcn As Icon, ByRef DIcn As Bitmap, ByVal Frm As Form)
        With Frm
            ' The plain icon is taken before any drawing, so PictIcnDrg shows the bitmap without
            ' the arrows.
            Dim bmpN As Bitmap = DIcn.Clone(New Rectangle(0, 0, .Cursor.Size.Width, .Cursor.Size.Height), Imaging.PixelFormat.DontCare)
            NIcn = Icon.FromHandle(bmpN.GetHicon)
            bmpN.Dispose()
            Dim g As Graphics = Graphics.FromImage(DIcn)
            ' CBool(True) converts to -1, so the second term adds 2 only when width / 10 is zero
            ' or less. A 32-pixel cursor gives a pen width of 3.2, and a zero-width cursor still
            ' gets a pen of width 2.
            Dim p As New Pen(Brushes.Red, .Cursor.Size.Width / 10 + Math.Abs(CInt(CBool(.Cursor.Size.Width / 10 <= 0))) * 2)
            p.SetLineCap(Drawing2D.LineCap.NoAnchor, Drawing2D.LineCap.ArrowAnchor, Drawing2D.DashCap.Round)
            ' A and B split the cursor into a 20 by 20 grid. For 32 pixels, A = 1.6, so the left
            ' curve runs from (6.4, 25.6) up to (6.4, 6.4) with its arrowhead at the top, and the
            ' right curve runs down with its arrowhead at the bottom.
            Dim A As Single = .Cursor.Size.Width / 20
            Dim B As Single = .Cursor.Size.Height / 20
            g.DrawCurve(p, New PointF() {New PointF(4 * A, B * 16), New PointF(3 * A, B * 10), New PointF(4 * A, B * 4)})
            g.DrawCurve(p, New PointF() {New PointF(16 * A, B * 4), New PointF(A * 17, B * 10), New PointF(A * 16, B * 16)})
            g.Dispose()
            p.Dispose()
            ' Clones the square again after drawing, so this second icon carries the arrows.
            Dim bmpC As Bitmap = DIcn.Clone(New Rectangle(0, 0, .Cursor.Size.Width, .Cursor.Size.Height), Imaging.PixelFormat.DontCare)
            Dim CRCico As Icon = Icon.FromHandle(bmpC.GetHicon)
            bmpC.Dispose()
            Define.PictIcnDrg2 = New Cursor(CRCico.Handle)
            Define.PictIcnDrg = New Cursor(NIcn.Handle)
            DIcn.Dispose()
        End With
    End Sub

    Public Function CMBGetItemString(cntComb As ComboBox, Index As Integer) As String
        ' Returns the text the combo box displays for the item, formatted through its display
        ' settings. An index outside Items throws rather than returning an empty string.
        Return cntComb.GetItemText(cntComb.Items.Item(Index))
    End Function

    Public Sub DGV_DeleteAll(ByRef cntDGV As DBDataGridView)
        ' With no cell selected nothing happens. Otherwise every selected cell, including cells in
        ' read-only rows, gets Nothing as its value.
        If cntDGV.SelectedCells Is Nothing = False AndAlso cntDGV.SelectedCells.Count > 0 Then
            For Each c As DataGridViewCell In cntDGV.SelectedCells
                c.Value = Nothing
            Next
            ' EndEdit commits the cleared values, so a cell left in edit mode does not keep its
            ' old text.
            cntDGV.EndEdit()
        End If

    End Sub

    Public Sub DGVRowCellsSetTipText(ByRef targetRow As DataGridViewRow, TipText As String)
        For Each c As DataGridViewCell In targetRow.Cells
            c.ToolTipText = TipText
        Next
    End Sub

    ''' <summary>
    ''' Unlike the PictureBox overload, this one has no size check and returns nothing. The old
    ''' image is detached before it is disposed, so the control never holds a disposed image.
    ''' </summary>
    Public Sub ClsP(Cnt As Control)
        Dim oldImg As Image = Cnt.BackgroundImage
        Cnt.BackgroundImage = Nothing
        If oldImg IsNot Nothing Then oldImg.Dispose()
        Cnt.BackgroundImage = New Bitmap(Cnt.Width, Cnt.Height)
    End Sub

    Public Sub DGVconvertALL(ByRef cntDGV As DBDataGridView, CinD As Integer)
        ' Row 0 of column CinD decides the new value for the whole column. Nothing changes unless
        ' that first cell is a checkbox cell.
        If cntDGV.RowCount > 0 And cntDGV.ColumnCount > 0 Then
            If TypeOf cntDGV.Item(CinD, 0) Is DataGridViewCheckBoxCell Then
                Dim boolT As Boolean
                ' A string value counts as checked when it equals the column header, and then
                ' every row is set to True. A Boolean value is inverted. For example, True in row
                ' 0 makes the whole column False.
                If TypeOf cntDGV.Item(CinD, 0).Value Is String Then
                    boolT = cntDGV.Item(CinD, 0).Value = cntDGV.Columns.Item(CinD).HeaderText
                ElseIf TypeOf cntDGV.Item(CinD, 0).Value Is Boolean Then
                    boolT = CBool(Not cntDGV.Item(CinD, 0).Value)
                End If

                ' Every row is overwritten with a Boolean, which also turns header-text strings
                ' into real Booleans. If row 0 held neither a string nor a Boolean, boolT stays
                ' False and the whole column is cleared.
                For i As Integer = 0 To cntDGV.RowCount - 1
                    cntDGV.Item(CinD, i).Value = boolT
                Next i
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one comma-separated line from the row. Commas are removed from text cells so that
    ''' they cannot split a field. A checked checkbox cell writes its column header, and an
    ''' unchecked one writes an empty field. For example, "A,1", then True under header X, then
    ''' False gives "A1,X,".
    ''' </summary>
    Public Function DGVSTRconvRow(rowDGV As DataGridViewRow) As String
        Dim ans As String = ""
        Dim ci As Integer
        For ci = 0 To rowDGV.Cells.Count - 1
            If TypeOf rowDGV.Cells(ci) Is DataGridViewCheckBoxCell = False Then
                ' CStr(Nothing) is an empty string, so an empty cell yields an empty field rather
                ' than an error.
                ans = ans & Replace(CStr(rowDGV.Cells(ci).Value), ",", "")
            ElseIf TypeOf rowDGV.Cells(ci) Is DataGridViewCheckBoxCell Then
                If TypeOf rowDGV.Cells(ci).Value Is Boolean = True AndAlso rowDGV.Cells(ci).Value = True Then '##checkボックスセルのセット内容(boolean)=TRUE→列ヘッダテキスト
                    ans = ans & rowDGV.Cells(ci).DataGridView.Columns(ci).HeaderText
                ElseIf TypeOf rowDGV.Cells(ci).Value Is String = True AndAlso rowDGV.Cells(ci).DataGridView.Columns(ci).HeaderText = rowDGV.Cells(ci).Value Then '##checkボックスセルのセット内容(string)＝列ヘッダテキスト→列ヘッダテキスト
                    ans = ans & rowDGV.Cells(ci).DataGridView.Columns(ci).HeaderText
                End If
            End If
            ' The separator goes between fields only, so n cells always give n - 1 commas.
            If ci <> rowDGV.Cells.Count - 1 Then ans = ans & ","
        Next ci
        Return ans
    End Function

    ''' <summary>
    ''' This overload also zeroes the cell padding. The DataGridView overload only turns wrapping
    ''' on.
    ''' </summary>
    Public Sub DGVWrap(ByRef cntDGV As DBDataGridView)
        If cntDGV.ColumnCount > 0 Then
            For Each col As DataGridViewColumn In cntDGV.Columns
                col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                col.DefaultCellStyle.Padding = New Padding(0, 0, 0, 0)
            Next
        End If
    End Sub

    Public Sub DGVWrap(ByRef cntDGV As DataGridView)
        If cntDGV.ColumnCount > 0 Then
            For Each col As DataGridViewColumn In cntDGV.Columns
                col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes row 0 act as a header: it looks like a control surface, stays fixed when scrolling and
    ''' cannot be edited. The grid must have at least one row, or Rows(0) throws.
    ''' </summary>
    Public Sub DGVHead(ByRef cntDGV As DataGridView)
        With cntDGV
            .Rows(0).DefaultCellStyle.BackColor = SystemColors.Control
            .Rows(0).DefaultCellStyle.SelectionBackColor = SystemColors.Control
            .Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black
            .Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Rows(0).Frozen = True
            .Rows(0).ReadOnly = True
            ' Inside this overload cntDGV is typed DataGridView, so the wrapping overload without
            ' the padding change is called.
            DGVWrap(cntDGV)
        End With
    End Sub

    Public Sub DGVHead(ByRef cntDGV As DBDataGridView)
        With cntDGV
            .Rows(0).DefaultCellStyle.BackColor = SystemColors.Control
            .Rows(0).DefaultCellStyle.SelectionBackColor = SystemColors.Control
            .Rows(0).DefaultCellStyle.SelectionForeColor = Color.Black
            .Rows(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Rows(0).Frozen = True
            .Rows(0).ReadOnly = True
            ' Here cntDGV is typed DBDataGridView, so the overload that also zeroes the padding is
            ' called.
            DGVWrap(cntDGV)
        End With
    End Sub

    Public Sub DGVRowH(ByRef cntDGV As DataGridView, Hei As Integer)
        ' Converts the requested height into grid units by dividing by the system font ratio. For
        ' example, Hei 24 with a ratio of 1.5 gives 16.
        Dim rowHei As Integer = CInt(Hei / Define.GSngSysFntHRatio)
        With cntDGV
            .RowTemplate.Height = rowHei
            ' Rows that already exist keep their old height, so each one is set in turn.
            ' RowTemplate only affects rows added later. The grid is disabled while this runs.
            .Enabled = False
            If .RowCount >= 1 Then
                For ris As Integer = 0 To .RowCount - 1
                    .Rows(ris).Height = rowHei
                Next
            End If
            ' The header is 3 pixels taller than a row after scaling. With the numbers above it is
            ' 19.
            .ColumnHeadersHeight = CInt(rowHei + 3)
            .Enabled = True
        End With
    End Sub

    Public Sub DGVRowH(ByRef cntDGV As DBDataGridView, Hei As Integer)
        Dim rowHei As Integer = CInt(Hei / Define.GSngSysFntHRatio)
        With cntDGV
            .RowTemplate.Height = rowHei
            .SuspendLayout()
            If .RowCount >= 1 Then
                For ris As Integer = 0 To .RowCount - 1
                    .Rows(ris).Height = rowHei
                Next
            End If
            ' In this overload the 3 is added before dividing, so Hei 24 with a ratio of 1.5 gives
            ' a header of 18, not 19.
            .ColumnHeadersHeight = CInt((Hei + 3) / Define.GSngSysFntHRatio)
            .ResumeLayout(False)
        End With
    End Sub

    ''' <summary>
    ''' Divides each current column width by the ratio, so every call shrinks the widths again. With
    ''' a ratio of 1.5, a width of 150 becomes 100, then 67 on a second call.
    ''' </summary>
    Public Sub DGVColWidAdjust(ByRef cntDGV As DBDataGridView)
        With cntDGV
            .SuspendLayout()
            If .ColumnCount >= 1 Then
                For cri As Integer = 0 To .ColumnCount - 1
                    .Columns.Item(cri).Width = CInt(.Columns.Item(cri).Width / Define.GSngSysFntHRatio)
                Next
            End If
            .ResumeLayout(False)
        End With
    End Sub

    Public Sub DGVColWidAdjust(ByRef cntDGV As DataGridView)
        With cntDGV
            .SuspendLayout()
            If .ColumnCount >= 1 Then
                For cri As Integer = 0 To .ColumnCount - 1
                    .Columns.Item(cri).Width = CInt(.Columns.Item(cri).Width / Define.GSngSysFntHRatio)
                Next
            End If
            .ResumeLayout(False)
        End With
    End Sub

    Public Sub MsgBaloon(prompt As String, Optional type As MsgBoxStyle = 0, Optional title As String = "")
        Try
            ' Shows the prompt as a balloon on the main window's tray icon, using the configured
            ' display time. The type argument has no effect on what is shown.
            mdi2020.Instance.NIconMDI.ShowBalloonTip(Define2.GIntOptTimeBaloon, title, prompt, ToolTipIcon.None)
        Catch ex As Exception
            'シャットダウン時に発生
        End Try
    End Sub

    ''' <summary>
    ''' Returns True and fills ClipRows only when the clipboard holds text. Otherwise ClipRows is
    ''' left unchanged and the message goes to the status bar.
    ''' </summary>
    Public Function DGVClipPrepare(ByRef cntDGV As DBDataGridView, ByRef ClipRows() As String) As Boolean
        Dim ans As Boolean = False
        If Clipboard.ContainsText = True Then '文字列が含まれているか調べる
            ' Rows are split on CRLF only. A lone LF or CR is then removed, so "a" LF "b" becomes
            ' one row "ab". A trailing CRLF, as spreadsheet copies usually end, leaves an empty
            ' last row.
            ClipRows = Split(Clipboard.GetText, vbCrLf)
            For i As Integer = 0 To ClipRows.Length - 1
                ClipRows(i) = ClipRows(i).Replace(vbLf, "").Replace(vbCr, "")
            Next
            ans = True
        Else '###クリップボードが空
            ' Only StatusStrips placed directly on the form are searched, and every status label
            ' in them gets the message.
            For Each _C As Control In cntDGV.FindForm.Controls
                If TypeOf _C Is StatusStrip Then
                    With CType(_C, StatusStrip)
                        For Each _T As ToolStripItem In .Items
                            If TypeOf _T Is ToolStripStatusLabel Then
                                _T.Text = "クリップボードにデータがありません。"
                            End If
                        Next _T
                    End With
                End If
            Next _C
        End If
        Return ans
    End Function
    ''' <summary>
    ''' Pastes tab-separated clipboard rows from the cell at index 0 of SelectedCells onward, one
    ''' clipboard line per grid row. Returns False with no text, no selection, or too many columns
    ''' when force is False. Rows written before that point stay written.
    ''' </summary>
    Public Function DGVPaste(ByRef cntDGV As DBDataGridView, force As Boolean) As Boolean
        Dim cspLines() As String
        If DGVClipPrepare(cntDGV, cspLines) = False Then
            Return False
        End If

        If cntDGV.SelectedCells.Count = 0 Then '##セル未選択の場合抜ける
            Return False
        End If
        Dim pcol As Integer = cntDGV.SelectedCells.Item(0).ColumnIndex
        Dim prow As Integer = cntDGV.SelectedCells.Item(0).RowIndex
        ' A frozen row 0, as DGVHead sets up, is treated as a header, so a paste that starts there
        ' moves down to row 1.
        If prow = 0 And cntDGV.Rows(prow).Frozen = True Then prow += 1
        ' The grid grows to fit every clipboard line. The empty trailing line that DGVClipPrepare
        ' can produce counts toward this.
        If prow + cspLines.Length > cntDGV.RowCount Then cntDGV.RowCount = prow + cspLines.Length

        For cri As Integer = 0 To cspLines.Length - 1 '##行方向の処理
            ' Padding with pcol tabs lines array indexes up with column indexes. For example, pcol
            ' 2 turns "a" Tab "b" into ["", "", "a", "b"]. Because SetValues starts at column 0,
            ' columns left of pcol also receive empty strings.
            If pcol > 0 Then '##前列分をけづめ
                For i As Integer = 0 To pcol - 1
                    cspLines(cri) = vbTab & cspLines(cri)
                Next
            End If

            Dim CSPCols() As String = Split(cspLines(cri), vbTab)

            If cntDGV.ColumnCount < CSPCols.Length Then
                If force = False Then
                    Return False
                Else
                    ' With force, the extra trailing fields are cut so that the array is no longer
                    ' than the column count.
                    ReDim Preserve CSPCols(cntDGV.ColumnCount - 1)
                End If
            End If
            ' SetValues writes the array in order from column 0, so each array index must equal
            ' its column index. The tab prefix and this loop keep that true; each hidden column at
            ' or after pcol, within the array, grows the array by one slot.
            For _Ncol As Integer = pcol To cntDGV.Columns.Count - 1 '飛び越し列のオフセット調整
                ' Example: with ["", "a", "b"], pcol 1 and column 1 hidden, a Nothing is inserted
                ' at index 1, giving ["", Nothing, "a", "b"], so "a" lands in column 2.
                If Not cntDGV.Columns(_Ncol).Visible AndAlso _Ncol < CSPCols.Length Then
                    Dim _buf(CSPCols.Length) As String
                    Array.Copy(CSPCols, _buf, _Ncol)
                    Array.Copy(CSPCols, _Ncol, _buf, _Ncol + 1, CSPCols.Length - _Ncol)
                    ReDim CSPCols(CSPCols.Length)
                    Array.Copy(_buf, CSPCols, _buf.Length)
                End If
            Next _Ncol
            cntDGV.Rows(prow + cri).SetValues(CSPCols)
        Next cri

        Return True
    End Function

    ''' <summary>
    ''' Interactive variant of DGVPaste. It reports problems in message boxes and asks before
    ''' cutting surplus columns. Because force is ByRef, one Yes answer is passed back to the
    ''' caller, and later rows are cut without asking again.
    ''' </summary>
    Public Function DGVPasteT(ByRef cntDGV As DBDataGridView, ByRef force As Boolean) As Boolean
        Dim cspLines() As String
        If DGVClipPrepare(cntDGV, cspLines) = False Then
            MessageBox.Show(mdi2020.Instance, "貼り付けに失敗しました。クリップボードにデータがありません。")
            Return False
        End If

        If cntDGV.SelectedCells.Count = 0 Then '##セル未選択の場合抜ける
            MessageBox.Show(mdi2020.Instance, "貼り付けるセルの開始位置を指定してください。")
            Return False
        End If
        Dim pcol As Integer = cntDGV.SelectedCells.Item(0).ColumnIndex
        Dim prow As Integer = cntDGV.SelectedCells.Item(0).RowIndex
        ' As in DGVPaste, a frozen header row 0 moves the start down to row 1.
        If prow = 0 And cntDGV.Rows(prow).Frozen = True Then prow += 1
        If prow + cspLines.Length > cntDGV.RowCount Then cntDGV.RowCount = prow + cspLines.Length
        For cri As Integer = 0 To cspLines.Length - 1 '##行方向の処理
            If pcol > 0 Then '##前列分をけづめ
                For i As Integer = 0 To pcol - 1
                    cspLines(cri) = vbTab & cspLines(cri)
                Next
            End If

            Dim CSPCols() As String = Split(cspLines(cri), vbTab)

            If cntDGV.ColumnCount < CSPCols.Length Then
                If force = False Then
                    If MessageBox.Show(mdi2020.Instance, "貼り付け元のデータと適合しません。強制的に貼り付けを実行しますか？", "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ReDim Preserve CSPCols(cntDGV.ColumnCount - 1)
                        force = True
                    Else
                        Return False
                    End If
                Else
                    ReDim Preserve CSPCols(cntDGV.ColumnCount - 1)
                End If
            End If
            ' Cells are written one by one from pcol onward, so columns left of the start are not
            ' touched. Hidden columns get no offset shift here.
            For cci As Integer = pcol To CSPCols.Length - 1 '##列方向の処理
                If TypeOf cntDGV.Rows(prow + cri).Cells(cci) Is DataGridViewTextBoxCell = True Then
                    cntDGV.Rows(prow + cri).Cells(cci).Value = CSPCols(cci)
                ElseIf TypeOf cntDGV.Rows(prow + cri).Cells(cci) Is DataGridViewCheckBoxCell = True Then
                    ' A comma list spreads across neighbouring checkbox columns. Piece k checks
                    ' column cci + k when it contains that column's header text. For example,
                    ' "X,Y" at column 3 checks column 3 if it contains header 3's text and column
                    ' 4 if it contains header 4's text.
                    If InStr(CSPCols(cci), ",") > 0 Then
                        Dim strAr() As String = Split(CSPCols(cci), ",")
                        For _loop As Integer = 0 To strAr.Length - 1
                            ' The list may run past the last column, so it stops at
                            ' the last one.
                            If cci + _loop > cntDGV.ColumnCount - 1 Then
                                Exit For
                            Else
                                If InStr(strAr(_loop), cntDGV.Columns(cci + _loop).HeaderText) > 0 Then
                                    cntDGV.Rows(prow + cri).Cells(cci + _loop).Value = True
                                End If
                            End If
                        Next _loop
                    Else
                        ' Without a comma, the cell is checked only when the text contains the
                        ' fixed marker in the condition. Checkbox cells are only ever set to True
                        ' and never cleared.
                        If InStr(CSPCols(cci), "非常勤") > 0 Then cntDGV.Rows(prow + cri).Cells(cci).Value = True
                    End If
                End If
            Next cci
        Next cri
        ' Commits the last edited cell so that the pasted values take effect.
        cntDGV.EndEdit()
        Return False

    End Function

    Public Sub PRcaMaker(kmBMP2 As Bitmap, kmGPC As Graphics, x As Single, y As Single, Wid As Single, Hei As Single)
        kmGPC.DrawImage(kmBMP2, x, y, Wid, Hei)
    End Sub

    ''' <summary>
    ''' Draws a cell symbol for code gNum in two passes: a background fill chosen by colour family,
    ''' then a white or red overlay shape chosen by code range. Codes not listed, such as 32, 40, 48
    ''' and 55, keep the Silver background.
    ''' </summary>
    Public Sub PRcaClsOMaker(gNum As Integer, kmGPC As Graphics, x As Single, y As Single, Wid As Single, Hei As Single)
        Dim MaeBR As Brush = Brushes.Silver
        Select Case gNum
            ' Within each listed group, codes that are 8 apart share a colour. For example, 4, 12,
            ' 20, 28, 36, 44 and 60 all get the same pink.
            Case 0, 8, 16, 24, 56 '___透__背景
                MaeBR = New SolidBrush(Color.FromArgb(255, 195, 195, 195))
            Case 1, 9, 17, 25, 33, 41, 57
                MaeBR = New SolidBrush(Color.FromArgb(255, 128, 192, 255))
            Case 2, 10, 18, 26, 34, 42, 58
                MaeBR = New SolidBrush(Color.FromArgb(255, 128, 255, 128))
            Case 3, 11, 19, 27, 35, 43, 59
                MaeBR = New SolidBrush(Color.FromArgb(255, 255, 255, 128))
            Case 4, 12, 20, 28, 36, 44, 60
                MaeBR = New SolidBrush(Color.FromArgb(255, 255, 127, 127))
            Case 5, 13, 21, 29, 37, 45, 61
                MaeBR = New SolidBrush(Color.FromArgb(255, 63, 63, 191))
            Case 6, 14, 22, 30, 38, 46, 62
                MaeBR = New SolidBrush(Color.FromArgb(255, 64, 192, 64))
            Case 7, 15, 23, 31, 39, 47, 63
                MaeBR = New SolidBrush(Color.FromArgb(255, 192, 65, 65))
            Case 49, 50, 51, 52, 53, 54
                MaeBR = New SolidBrush(Color.FromArgb(255, 237, 28, 36))
        End Select
        kmGPC.FillRectangle(MaeBR, x, y, Wid, Hei)
        Dim sankaku(2) As PointF
        Select Case gNum
            ' Overlay ranges: 8–15 large circle, 16–23 small centred circle, 24–31 middle
            ' horizontal band, 33–39 small lower-right triangle, 41–47 lower-right half triangle,
            ' 49–55 top-left corner triangle, 56–63 small centred square or bars. For example,
            ' code 20 in a 30 by 30 cell at (0, 0) gives a circle at (8, 8) that is 14 wide.
            Case 8, 9, 10, 11, 12, 13, 14, 15
                kmGPC.FillEllipse(Brushes.White, x + Wid * 0.05F, y + Hei * 0.05F, Wid * 0.9F, Hei * 0.9F)
            Case 16, 17, 18, 19, 20, 21, 22, 23
                kmGPC.FillEllipse(Brushes.White, x + Wid / 15 * 4, y + Hei / 15 * 4, Wid / 15 * 7, Hei / 15 * 7)
            Case 24, 25, 26, 27, 28, 29, 30, 31
                kmGPC.FillRectangle(Brushes.White, x, y + Hei * 0.333F, Wid, Hei * 0.333F)
            Case 33, 34, 35, 36, 37, 38
                ' The triangle fills the lower-right corner, with legs 43.4 percent of the cell's
                ' width and height long.
                sankaku(0).X = Wid + x
                sankaku(0).Y = Hei * 0.566F + y
                sankaku(1).X = Wid * 0.566F + x
                sankaku(1).Y = Hei + y
                sankaku(2).X = Wid + x
                sankaku(2).Y = Hei + y
                kmGPC.FillPolygon(New SolidBrush(Color.FromArgb(255, 237, 28, 36)), sankaku)
            Case 39
                sankaku(0).X = Wid + x
                sankaku(0).Y = Hei * 0.566F + y
                sankaku(1).X = Wid * 0.566F + x
                sankaku(1).Y = Hei + y
                sankaku(2).X = Wid + x
                sankaku(2).Y = Hei + y
                kmGPC.FillPolygon(Brushes.White, sankaku)
            Case 41, 42, 43, 44, 45, 46
                sankaku(0).X = Wid + x
                sankaku(0).Y = y
                sankaku(1).X = x
                sankaku(1).Y = Hei + y
                sankaku(2).X = Wid + x
                sankaku(2).Y = Hei + y
                kmGPC.FillPolygon(New SolidBrush(Color.FromArgb(255, 237, 28, 36)), sankaku)
            Case 47
                sankaku(0).X = Wid + x
                sankaku(0).Y = y
                sankaku(1).X = x
                sankaku(1).Y = Hei + y
                sankaku(2).X = Wid + x
                sankaku(2).Y = Hei + y
                kmGPC.FillPolygon(Brushes.White, sankaku)
            Case 49, 50, 51, 52, 53, 54, 55
                ' The corner triangle's legs are one third of the width and height, and it is
                ' always painted white.
                sankaku(0).X = Wid * 0.333F + x
                sankaku(0).Y = y
                sankaku(1).X = x
                sankaku(1).Y = Hei * 0.333F + y
                sankaku(2).X = x
                sankaku(2).Y = y
                MaeBR = Brushes.Silver
                Select Case gNum
                    Case 49
                        MaeBR = New SolidBrush(Color.FromArgb(255, 128, 192, 255))
                    Case 50
                        MaeBR = New SolidBrush(Color.FromArgb(255, 128, 255, 128))
                    Case 51
                        MaeBR = New SolidBrush(Color.FromArgb(255, 255, 255, 128))
                    Case 52
                        MaeBR = New SolidBrush(Color.FromArgb(255, 255, 127, 127))
                    Case 53
                        MaeBR = New SolidBrush(Color.FromArgb(255, 63, 63, 191))
                    Case 54
                        MaeBR = New SolidBrush(Color.FromArgb(255, 64, 192, 64))
                    Case 55
                        MaeBR = New SolidBrush(Color.FromArgb(255, 192, 65, 65))
                End Select
                kmGPC.FillPolygon(Brushes.White, sankaku)
            Case 56, 58, 59, 60, 61, 62, 63
                kmGPC.FillRectangle(Brushes.White, x + Wid / 15 * 4, y + Hei / 15 * 4, Wid / 15 * 7, Hei / 15 * 7)
            Case 57
                ' Code 57 draws two white bars in the middle third of the width, one on the top
                ' third and one on the bottom third.
                kmGPC.FillRectangle(Brushes.White, x + Wid / 27 * 8, y, Wid / 27 * 11, Hei / 15 * 5)
                kmGPC.FillRectangle(Brushes.White, x + Wid / 27 * 8, y + Hei / 15 * 10, Wid / 27 * 11, Hei / 15 * 5)
        End Select
    End Sub

    Public Sub GRPDrawstring(STRS As String, ByRef kmGPC As Graphics, STRFONT As Font, colorC As Color, x As Single, y As Single)
        ' NoClip lets text that reaches past its layout area still be drawn instead of being cut
        ' off.
        Using br As New SolidBrush(colorC), sf As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, br, x, y, sf)
        End Using
    End Sub

    Public Sub PSTRMakerSize(x As Single, y As Single, STRFONT As Font, colorC As Color, ByRef kmGPC As Graphics, ByRef sSize As SizeF, STRS As String)
        ' The size is measured before drawing and returned through sSize, so the caller can place
        ' the next item from it.
        sSize = kmGPC.MeasureString(STRS, STRFONT)
        Using br As New SolidBrush(colorC), sf As New StringFormat(StringFormatFlags.NoClip)
            kmGPC.DrawString(STRS, STRFONT, br, x, y, sf)
        End Using
    End Sub

    Public Sub PRLNMaker(kmGPC As Graphics, x As Single, y As Single, x2 As Single, y2 As Single, colorIN As Integer, PenSize As Single)
        ' The colour is an OLE integer (0x00BBGGRR), so 255 gives red. x2 and y2 are the opposite
        ' corner, and the size is taken as their difference.
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), PenSize)
            kmGPC.DrawRectangle(pn, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    Public Sub PRFLMaker(kmGPC As Graphics, x As Single, y As Single, x2 As Single, y2 As Single, colorIN As Integer)
        ' Same corner-to-corner convention and OLE colour as PRLNMaker, but the rectangle is
        ' filled instead of outlined.
        Using br As New SolidBrush(ColorTranslator.FromOle(colorIN))
            kmGPC.FillRectangle(br, x, y, x2 - x, y2 - y)
        End Using
    End Sub

    Public Sub POLNMaker(kmGPC As Graphics, x As Single, y As Single, x2 As Single, y2 As Single, colorIN As Integer, Pensize As Single)
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), Pensize)
            kmGPC.DrawLine(pn, x, y, x2, y2)
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the rectangle helpers, wid and hei here are a size, not a second corner.
    ''' </summary>
    Public Sub PELLMaker(kmGPC As Graphics, x As Single, y As Single, wid As Single, hei As Single, colorIN As Integer, Pensize As Single)
        Using pn As New Pen(ColorTranslator.FromOle(colorIN), Pensize)
            kmGPC.DrawEllipse(pn, x, y, wid, hei)
        End Using
    End Sub

    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Function CFontSize(ByVal fnt As Font, ByVal FSize As Single) As Font
        ' Scales the size by the system font ratio. The absolute value keeps a negative input
        ' usable. Only the family is kept, so the style falls back to Regular. For example, 10
        ' with a ratio of 1.5 gives 15.
        CFontSize = New Font(fnt.FontFamily, CSng(Math.Abs(FSize * Define.GSngSysFntHRatio)))
    End Function

    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Public Function NFontSize(ByVal fnt As Font, ByVal FSize As Single) As Font
        ' Font rejects a size of zero or less, so any such request becomes 0.1.
        If FSize > 0 Then
            NFontSize = New Font(fnt.FontFamily, CSng(Math.Abs(FSize)))
        Else
            NFontSize = New Font(fnt.FontFamily, CSng(Math.Abs(0.1)))
        End If    '2016.1.19 サイズ0.1超えならサイズをセット
    End Function

    Public Function CFontStrike(ByVal fnt As Font, ByVal Bol As Boolean) As Font
        ' Only family and size are carried over, so bold or italic on fnt are lost in both
        ' branches.
        If Bol = True Then CFontStrike = New Font(fnt.FontFamily, fnt.Size, FontStyle.Strikeout) Else CFontStrike = New Font(fnt.FontFamily, fnt.Size, FontStyle.Regular)
    End Function

    Public Function IntState(ByVal ConvInt As Integer) As CheckState

        ' Any positive number counts as checked, and zero or a negative number as unchecked.
        Return If(ConvInt > 0, CheckState.Checked, CheckState.Unchecked)
    End Function

    ''' <summary>
    ''' Moves the bar by nVal / 120 steps, with a fallback of a single step. A negative nVal scrolls
    ''' down and anything else scrolls up. Returns False when even a single step would leave the
    ''' range, and the value is then left unchanged.
    ''' </summary>
    Friend Function ChangeVScrollBar(nVal As Integer, ByRef VB As VScrollBar) As Boolean
        Dim vbH As Integer = VB.LargeChange
        If nVal < 0 Then '##下
            ' Going down, the value plus the visible page (LargeChange - SmallChange) must stay
            ' within Maximum. For example, Max 100, LargeChange 10, SmallChange 1, Value 88, nVal
            ' -360: 88 + 9 + 3 = 100, so Value becomes 91.
            If VB.Value + vbH - VB.SmallChange + nVal / -120 <= VB.Maximum AndAlso VB.Value + vbH - VB.SmallChange + nVal / -120 >= VB.Minimum Then
                VB.Value += nVal / -120
            ElseIf VB.Value + vbH - VB.SmallChange + 1 <= VB.Maximum AndAlso VB.Value + vbH - VB.SmallChange + 1 >= VB.Minimum Then
                VB.Value += 1
            Else
                Return False
            End If
        Else
            ' Going up, only the new value itself is range-checked. For example, nVal 240 lowers
            ' the value by 2 when that stays at or above Minimum.
            If VB.Value - nVal / 120 >= VB.Minimum AndAlso VB.Value - nVal / 120 <= VB.Maximum Then
                VB.Value -= nVal / 120
            ElseIf VB.Value - 1 >= VB.Minimum AndAlso VB.Value - 1 <= VB.Maximum Then
                VB.Value -= 1
            Else
                Return False
            End If
        End If
        Return True
    End Function
End Module
