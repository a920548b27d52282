Option Strict Off
Option Explicit On

Partial Public Class frmJyugyo
    ''' <summary>表の描き直しの途中なら True。</summary>
    Private mu As Boolean

    ''' <summary>名前の番号（見つからなければ -1、空なら 0）。</summary>
    Private Shared Function NameToNo(ByVal s As Object, ByVal n As Integer, ByVal getName As Func(Of Integer, String)) As Integer
        ' Nothing is turned into an empty string first, so a Nothing value and a blank value both
        ' give 0.
        Dim t As String = Trim(CStr(If(s, "")))
        If t = "" Then Return 0
        For i As Integer = 1 To n
            ' Both sides are trimmed and then compared exactly. With duplicate names, the lowest
            ' number wins.
            If Trim(getName(i)) = t Then Return i
        Next
        Return -1
    End Function

    ''' <summary>名前 v の番号をコンボ c で選び、その Leave の処理 leave で授業に入れる（一致する名前がなければ何もしない）。</summary>
    Private Sub PickByName(ByVal v As Object, ByVal n As Integer, ByVal getName As Func(Of Integer, String), ByVal c As ComboBox, ByVal leave As EventHandler)
        Dim k As Integer = NameToNo(v, n, getName)
        ' The combo's item index is taken to equal the name number. A blank value gives 0, so item
        ' 0 is selected and leave still runs. An unknown name (-1) or a number past the last item
        ' changes nothing.
        If k >= 0 AndAlso k < c.Items.Count Then c.SelectedIndex = k : leave(c, New EventArgs())
    End Sub

    ''' <summary>
    ''' 表のセル一つの値を、そのセルを手で入れたときと同じ処理（各入力欄の Leave）で授業に入れる。
    ''' 列 1 授業ID（名前）、2 先生、3 科目、4 クラス、5 教室、6 単位数。
    ''' </summary>
    Private Sub ApplyCell(ByVal col As Integer, ByVal row As Integer, ByVal v As Object)
        ' Rows outside 1 to gintJyugyo are ignored. JNO is set before any Leave handler runs, so
        ' that handler writes to this row.
        If row < 1 OrElse row > gintJyugyo Then Exit Sub
        JNO = row
        Select Case col
            Case 1
                TextName.Text = Trim(CStr(If(v, "")))
                TextName_Leave(TextName, New EventArgs())
            Case 2 : PickByName(v, gintTeach, Function(i) Teach(i).strName, comboT, AddressOf comboT_Leave)
            Case 3 : PickByName(v, gintLesson, Function(i) Lesson(i).strName, comboL, AddressOf ComboL_Leave)
            Case 4 : PickByName(v, gintClass, Function(i) Class_Renamed(i).strName, comboC, AddressOf comboC_Leave)
            Case 5 : PickByName(v, gintRoom, Function(i) Room(i).strName, comboR, AddressOf comboR_Leave)
            Case 6
                Dim s As String = Trim(CStr(If(v, "")))
                If s <> "" Then
                    ' The selection is cleared before Text is set, so the pasted text, not an
                    ' older selection, is in the combo when ComboN_Leave reads it.
                    ComboN.SelectedIndex = -1
                    ComboN.Text = s
                    ComboN_Leave(ComboN, New EventArgs())
                End If
        End Select
        ' Every call ends with all five combos hidden, whichever column was applied.
        comboT.Visible = False : comboL.Visible = False : comboC.Visible = False : comboR.Visible = False : ComboN.Visible = False
    End Sub

    ''' <summary>貼り付けた各セルを授業に入れ、一覧を描き直す（一致する名前のない値は元に戻る）。</summary>
    Private Sub grdJyu_Pasted() Handles grdJyu.Pasted
        If gintDAME > 0 Then Exit Sub
        Dim cells As New List(Of DataGridViewCell)
        For Each c As DataGridViewCell In grdJyu.SelectedCells : cells.Add(c) : Next
        ' 値は先に読む（クラスを入れると教室のセルも書き換わる）。
        For Each c In cells.OrderBy(Function(x) x.RowIndex).ThenBy(Function(x) x.ColumnIndex).Select(Function(x) New With {x.ColumnIndex, x.RowIndex, x.Value}).ToList()
            ' Cells are sorted by row and then by column. Within a row, column 4 (class) is
            ' applied before column 5 (room), so a pasted room is set after the class has changed
            ' it.
            ApplyCell(c.ColumnIndex, c.RowIndex, c.Value)
        Next
        grdJyu.Pasting = False                                         ' 貼り付け中は描き直さないので、ここで終える
        ' The table is rebuilt and redrawn once, after all cells are applied, not once per cell.
        Call sJSSETALL(False)
        Call sfrmPaintALL()
    End Sub

    ''' <summary>Delete で消したセルの項目を授業から外す（単位数は消さない）。</summary>
    Private Sub grdJyu_Deleted() Handles grdJyu.Deleted
        If gintDAME > 0 Then Exit Sub
        For Each c As DataGridViewCell In grdJyu.SelectedCells
            ' A blank value clears columns 1 to 5 through ApplyCell. In columns 2 to 5 that
            ' selects combo item 0, as in PickByName.
            If c.ColumnIndex >= 1 AndAlso c.ColumnIndex <= 5 Then ApplyCell(c.ColumnIndex, c.RowIndex, "")
        Next
        Call sJSSETALL(False)
        Call sfrmPaintALL()
    End Sub
End Class
