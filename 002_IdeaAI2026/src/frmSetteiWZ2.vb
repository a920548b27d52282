Option Strict Off
Option Explicit On

''' <summary>
''' 授業の簡単設定（初期設定の最後の段）。一行に 学年・科目・先生・時数・選択グループ・クラス を入れ、
''' [登録] で授業を作る。クラスは学年の中の何組目かを「,」で区切って書き（例 1,2,3）、「-」で
''' つないだクラスは合同の授業（選択合同展開ＴＴ授業）になる。選択グループの名前が同じ行は
''' 一つの選択授業にまとめる。クラスを空けると学年の全クラス。
''' 行は JKantan の tKantan（1 から IntKantanMAX）に持ち、ファイルの読込 subJyugyoGet とも共通。
''' 右クリックで mdi2020 の PopupKmenu（挿入・コピー・貼付・削除・分割）を出す。
''' </summary>
Public Class frmSetteiWZ2
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdjyu As New DataGridView
    Friend WithEvents LabelDescription As New Label
    Friend WithEvents ButtonRead As New Button
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button
    ''' <summary>
    ''' Copied rows, one array of cell values per row in column order. The number of copied rows
    ''' also sets how many blank rows grdjyu_INS inserts.
    ''' </summary>
    Private clipRows As New List(Of Object())
    ''' <summary>
    ''' These column indexes follow the order in which the constructor adds the columns.
    ''' </summary>
    Private Const cNen As Integer = 0, cKamoku As Integer = 1, cSensei As Integer = 2, cTanni As Integer = 3, cSen As Integer = 4, cWake As Integer = 5

    Private Shared _instance As frmSetteiWZ2
    Public Shared ReadOnly Property Instance As frmSetteiWZ2
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSetteiWZ2
            Return _instance
        End Get
    End Property

    Public Sub New()
        Me.Text = "授業の簡単設定"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(760, 480)
        LabelDescription.SetBounds(8, 6, 744, 34)
        LabelDescription.Text = "一行に一つの授業を入れます。クラスは学年の何組目かを「,」で区切ります（例 1,2,3）。「-」でつなぐと合同、選択グループが同じ行は一つの選択授業になります。右クリックで行の挿入・コピー・貼付・削除・分割ができます。"
        grdjyu.SetBounds(8, 44, 744, 392)
        grdjyu.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grdjyu.AllowUserToAddRows = True
        grdjyu.Columns.Add(New DataGridViewComboBoxColumn With {.HeaderText = "学年", .Width = 80, .FlatStyle = FlatStyle.Flat})
        grdjyu.Columns.Add(New DataGridViewComboBoxColumn With {.HeaderText = "科目", .Width = 130, .FlatStyle = FlatStyle.Flat})
        grdjyu.Columns.Add(New DataGridViewComboBoxColumn With {.HeaderText = "先生", .Width = 130, .FlatStyle = FlatStyle.Flat})
        grdjyu.Columns.Add("Tanni", "時数")
        grdjyu.Columns.Add("Sen", "選択グループ")
        grdjyu.Columns.Add("Wake", "クラス")
        grdjyu.Columns(cTanni).Width = 50
        grdjyu.Columns(cSen).Width = 110
        grdjyu.Columns(cWake).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ButtonRead.SetBounds(8, 444, 120, 28) : ButtonRead.Text = "ファイルから読込"
        ButtonOK.SetBounds(546, 444, 100, 28) : ButtonOK.Text = "登録"
        ButtonCancel.SetBounds(652, 444, 100, 28) : ButtonCancel.Text = "キャンセル"
        ButtonRead.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ButtonOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ButtonCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ' With CancelButton set, pressing Esc closes the form with a Cancel result.
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {LabelDescription, grdjyu, ButtonRead, ButtonOK, ButtonCancel})
    End Sub

    Private Sub frmSetteiWZ2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 選択肢を作り直す前に行（入力用の空行も）を消す。空のセルが残ると選択肢の消去が失敗する。
        grdjyu.AllowUserToAddRows = False
        grdjyu.Rows.Clear()
        Dim cn As DataGridViewComboBoxColumn = grdjyu.Columns(cNen)
        cn.Items.Clear()
        For i As Integer = 1 To GintNEN_MAX
            ' Blank and duplicate grade names are left out, so each combo item appears only once.
            If Trim(gstrNEN(i)) <> "" AndAlso Not cn.Items.Contains(Trim(gstrNEN(i))) Then cn.Items.Add(Trim(gstrNEN(i)))
        Next
        Dim cl As DataGridViewComboBoxColumn = grdjyu.Columns(cKamoku)
        cl.Items.Clear()
        For i As Integer = 1 To gintLesson
            ' Subject and teacher lists drop only duplicates, not blank names.
            If Not cl.Items.Contains(Trim(Lesson(i).strName)) Then cl.Items.Add(Trim(Lesson(i).strName))
        Next
        Dim ct As DataGridViewComboBoxColumn = grdjyu.Columns(cSensei)
        ct.Items.Clear()
        For i As Integer = 1 To gintTeach
            If Not ct.Items.Contains(Trim(Teach(i).strName)) Then ct.Items.Add(Trim(Teach(i).strName))
        Next
        LoadRows()
        ' The entry row is turned back on only after the rows are loaded, so the user can append
        ' new ones.
        grdjyu.AllowUserToAddRows = True
    End Sub

    ''' <summary>tKantan の行を表に入れる。</summary>
    Private Sub LoadRows()
        grdjyu.Rows.Clear()
        If tKantan Is Nothing Then Exit Sub
        ' The loop stops at whichever is smaller, the count or the array's bound, so a short array
        ' is never read past its end.
        For k As Integer = 1 To Math.Min(IntKantanMAX, UBound(tKantan))
            With tKantan(k)
                ' Indexes outside their lists become Nothing, so the combo cell is left empty
                ' rather than given a name it cannot hold.
                Dim sNen As String = If(.iGakunen >= 1 AndAlso .iGakunen <= GintNEN_MAX, Trim(gstrNEN(.iGakunen)), Nothing)
                Dim sL As String = If(.iKamoku >= 1 AndAlso .iKamoku <= gintLesson, Trim(Lesson(.iKamoku).strName), Nothing)
                Dim sT As String = If(.iSensei >= 1 AndAlso .iSensei <= gintTeach, Trim(Teach(.iSensei).strName), Nothing)
                Dim sS As String = If(strKSEN IsNot Nothing AndAlso .iSen >= 1 AndAlso .iSen <= UBound(strKSEN), strKSEN(.iSen), "")
                ' The grade is also checked against the combo items, because Load leaves out blank
                ' grade names.
                If sNen IsNot Nothing AndAlso Not CType(grdjyu.Columns(cNen), DataGridViewComboBoxColumn).Items.Contains(sNen) Then sNen = Nothing
                grdjyu.Rows.Add(sNen, sL, sT, CStr(.iTanni), sS, .sWake)
            End With
        Next
    End Sub

    Private Sub ButtonRead_Click(sender As Object, e As EventArgs) Handles ButtonRead.Click
        Using dlg As New OpenFileDialog
            dlg.Title = "授業の簡単設定ファイルの読込"
            dlg.Filter = "授業の簡単設定 (*.idx;*.txt)|*.idx;*.txt|すべてのファイル (*.*)|*.*"
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' After JKantan.subJyugyoGet reads the chosen file, the grid is reloaded from tKantan.
            JKantan.subJyugyoGet(dlg.FileName)
        End Using
        LoadRows()
    End Sub

    Private Sub grdjyu_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdjyu.CellMouseUp
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' Right-clicking a row that is already selected keeps the whole selection, so menu
            ' commands act on every selected row. Right-clicking outside the selection selects
            ' only that row.
            If Not grdjyu.Rows(e.RowIndex).Selected Then
                grdjyu.ClearSelection()
                grdjyu.Rows(e.RowIndex).Selected = True
            End If
            ' On the row header ColumnIndex is −1, so column 0 is used instead.
            grdjyu.CurrentCell = grdjyu.Item(Math.Max(0, e.ColumnIndex), e.RowIndex)
            mdi2020.Instance.PopupKmenu.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>選ばれている行（なければ今の行）の番号、上から。新規入力の行は除く。</summary>
    Private Function SelectedRowIndexes() As List(Of Integer)
        Dim r As New List(Of Integer)
        ' Rows are gathered from both cell and row selections, without duplicates. The new-entry
        ' row is never included. The list is sorted ascending, and grdjyu_DEL depends on that
        ' order.
        For Each c As DataGridViewCell In grdjyu.SelectedCells
            If Not grdjyu.Rows(c.RowIndex).IsNewRow AndAlso Not r.Contains(c.RowIndex) Then r.Add(c.RowIndex)
        Next
        For Each rw As DataGridViewRow In grdjyu.SelectedRows
            If Not rw.IsNewRow AndAlso Not r.Contains(rw.Index) Then r.Add(rw.Index)
        Next
        If r.Count = 0 AndAlso grdjyu.CurrentCell IsNot Nothing AndAlso Not grdjyu.Rows(grdjyu.CurrentCell.RowIndex).IsNewRow Then r.Add(grdjyu.CurrentCell.RowIndex)
        r.Sort()
        Return r
    End Function

    Private Function RowValues(ByVal i As Integer) As Object()
        Dim v(grdjyu.ColumnCount - 1) As Object
        For c As Integer = 0 To grdjyu.ColumnCount - 1 : v(c) = grdjyu.Item(c, i).Value : Next
        Return v
    End Function

    ''' <summary>今の行の前に、選んだ行の数（最低一行）だけ空の行を入れる。</summary>
    Public Sub grdjyu_INS()
        grdjyu.EndEdit()
        Dim r = SelectedRowIndexes()
        ' The insert position is the first selected row, else the current row, else the last row,
        ' which is the entry row.
        Dim at As Integer = If(r.Count > 0, r(0), If(grdjyu.CurrentCell IsNot Nothing, grdjyu.CurrentCell.RowIndex, grdjyu.RowCount - 1))
        If at < 0 Then at = 0
        ' The number of blank rows is the larger of the selected and copied counts, and at least
        ' 1. For example, 2 selected rows and 3 copied rows give 3 blank rows, so a paste that
        ' follows fits exactly.
        Dim n As Integer = Math.Max(1, Math.Max(r.Count, clipRows.Count))
        For k As Integer = 1 To n
            ' Combo cells get Nothing and text cells get an empty string, the same values LoadRows
            ' uses for missing data.
            grdjyu.Rows.Insert(at, New Object() {Nothing, Nothing, Nothing, "", "", ""})
        Next
        grdjyu.ClearSelection()
        grdjyu.CurrentCell = grdjyu.Item(0, at)
    End Sub

    ''' <summary>選んだ行を覚える。</summary>
    Public Sub grdjyu_COPY()
        grdjyu.EndEdit()
        clipRows.Clear()
        For Each i As Integer In SelectedRowIndexes()
            clipRows.Add(RowValues(i))
        Next
        cutJFLG = If(clipRows.Count > 0, 1, 0)                 ' PopupKmenu の貼り付け・複写行挿入を使えるようにする
    End Sub

    ''' <summary>覚えた行を今の行から上書きで貼る（足りない行は足す）。</summary>
    Public Sub grdjyu_PASTE()
        If clipRows.Count = 0 Then Exit Sub
        grdjyu.EndEdit()
        Dim at As Integer = If(grdjyu.CurrentCell IsNot Nothing, grdjyu.CurrentCell.RowIndex, grdjyu.RowCount - 1)
        If at < 0 Then at = 0
        For k As Integer = 0 To clipRows.Count - 1
            Dim i As Integer = at + k
            ' The last index is the entry row. From that index on, copies are inserted before it
            ' as clones, so clipRows is left unchanged. Earlier rows are overwritten cell by cell.
            ' For example, with 5 rows plus the entry row, current row 3 and 4 copied rows, rows 3
            ' and 4 are overwritten and two rows are inserted.
            If i >= grdjyu.RowCount - 1 Then
                grdjyu.Rows.Insert(grdjyu.RowCount - 1, CType(clipRows(k).Clone(), Object()))
            Else
                For c As Integer = 0 To grdjyu.ColumnCount - 1 : grdjyu.Item(c, i).Value = clipRows(k)(c) : Next
            End If
        Next
    End Sub

    ''' <summary>選んだ行を消す。</summary>
    Public Sub grdjyu_DEL()
        grdjyu.EndEdit()
        Dim r = SelectedRowIndexes()
        ' Rows are removed from the bottom up, so the remaining indexes stay valid.
        For k As Integer = r.Count - 1 To 0 Step -1
            grdjyu.Rows.RemoveAt(r(k))
        Next
    End Sub

    ''' <summary>今の行のクラスを n クラスごとの行に分ける（例 1,2,3,4 を 2 で 1,2 と 3,4）。</summary>
    Public Sub grdjyu_BUN(ByVal inpwku As String)
        grdjyu.EndEdit()
        ' The group size is parsed with Val. Zero, negative or non-numeric input does nothing.
        Dim n As Integer = CInt(Val(inpwku))
        If n <= 0 OrElse grdjyu.CurrentCell Is Nothing Then Exit Sub
        Dim i As Integer = grdjyu.CurrentCell.RowIndex
        If grdjyu.Rows(i).IsNewRow Then Exit Sub
        Dim v = RowValues(i)
        Dim parts As New List(Of String)
        ' The class field is split on commas only, so a joint group such as "1-2" stays a single
        ' element.
        For Each p As String In CStr(If(v(cWake), "")).Split(","c)
            If Trim(p) <> "" Then parts.Add(Trim(p))
        Next
        If parts.Count <= n Then Exit Sub
        grdjyu.Rows.RemoveAt(i)
        Dim k As Integer = 0
        ' For example, "1,2,3,4,5" with n = 2 becomes three rows, "1,2", "3,4" and "5", inserted
        ' in order where the original row was. All other columns are copied from the original.
        For s As Integer = 0 To parts.Count - 1 Step n
            Dim nv = CType(v.Clone(), Object())
            nv(cWake) = String.Join(",", parts.Skip(s).Take(n))
            grdjyu.Rows.Insert(i + k, nv)
            k += 1
        Next
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first name that matches after trimming both sides, or 0
    ''' when there is no match or no value. When names are duplicated, the first one wins.
    ''' </summary>
    Private Shared Function IndexOfName(ByVal s As String, ByVal n As Integer, ByVal getName As Func(Of Integer, String)) As Integer
        If s Is Nothing Then Return 0
        For i As Integer = 1 To n
            If Trim(getName(i)) = Trim(s) Then Return i
        Next
        Return 0
    End Function

    ''' <summary>表の行を tKantan に戻す。誤りがあれば行番号（1 から）を返す。</summary>
    Private Function StoreRows(ByRef errMsg As String) As Integer
        ' Results are collected in local lists and written to the globals only after every row
        ' passes, so an error leaves tKantan and strKSEN as they were.
        Dim rows As New List(Of tblKantan)
        Dim groups As New List(Of String)
        For i As Integer = 0 To grdjyu.RowCount - 1
            If grdjyu.Rows(i).IsNewRow Then Continue For
            Dim v = RowValues(i)
            ' A row counts as empty when grade, subject, teacher and classes are all empty. Hours
            ' or a group name alone do not keep a row.
            If v(cNen) Is Nothing AndAlso v(cKamoku) Is Nothing AndAlso v(cSensei) Is Nothing AndAlso Trim(CStr(If(v(cWake), ""))) = "" Then Continue For
            Dim t As New tblKantan
            t.iGakunen = IndexOfName(CStr(v(cNen)), GintNEN_MAX, Function(k) gstrNEN(k))
            t.iKamoku = IndexOfName(CStr(v(cKamoku)), gintLesson, Function(k) Lesson(k).strName)
            t.iSensei = IndexOfName(CStr(v(cSensei)), gintTeach, Function(k) Teach(k).strName)
            ' Narrowing with the Japanese locale (1041) turns full-width digits into half-width
            ' ones, so "３" becomes "3" and Val gives 3.
            t.sTanni = StrConv(Trim(CStr(If(v(cTanni), ""))), VbStrConv.Narrow, 1041)
            t.iTanni = CInt(Val(t.sTanni))
            ' The Japanese comma "、" is also turned into ",", so both separators work in WakeParts
            ' and grdjyu_BUN.
            t.sWake = StrConv(Trim(CStr(If(v(cWake), ""))), VbStrConv.Narrow, 1041).Replace("、", ",")
            Dim g As String = Trim(CStr(If(v(cSen), "")))
            ' Groups are numbered by first appearance. For example, rows with "A", "B", "A" get
            ' iSen 1, 2, 1.
            If g <> "" Then
                If Not groups.Contains(g) Then groups.Add(g)
                t.iSen = groups.IndexOf(g) + 1
            End If
            ' The row number returned is the grid index plus 1. Skipped empty rows still count, so
            ' the number matches the row the user sees.
            If t.iGakunen = 0 Then errMsg = "学年を選んでください" : Return i + 1
            If t.iKamoku = 0 Then errMsg = "科目を選んでください" : Return i + 1
            If t.iSensei = 0 Then errMsg = "先生を選んでください" : Return i + 1
            If t.iTanni < 1 OrElse t.iTanni > 32 Then errMsg = "時数は１～３２で指定してください" : Return i + 1
            ' A grade passes only if at least one class has a strZoku1 equal to the grade name.
            ' This also guarantees WakeParts has classes to work with.
            If GradeClasses(t.iGakunen).Count = 0 Then errMsg = "その学年のクラスがありません" : Return i + 1
            rows.Add(t)
        Next
        IntKantanMAX = rows.Count
        ' Both arrays are sized one past the count and slot 0 is left unused. Readers loop over
        ' 1..count.
        ReDim tKantan(IntKantanMAX + 1)
        For k As Integer = 1 To rows.Count : tKantan(k) = rows(k - 1) : Next
        intKsenMAX = groups.Count
        ReDim strKSEN(intKsenMAX + 1)
        For k As Integer = 1 To groups.Count : strKSEN(k) = groups(k - 1) : Next
        Return 0
    End Function

    ''' <summary>学年のクラス（番号順）。</summary>
    Private Shared Function GradeClasses(ByVal iNen As Integer) As List(Of Integer)
        Dim r As New List(Of Integer)
        For i As Integer = 1 To gintClass
            ' The list is in class-number order, so the Nth entry is the Nth class of the grade.
            If Trim(Class_Renamed(i).strZoku1) = Trim(gstrNEN(iNen)) Then r.Add(i)
        Next
        Return r
    End Function

    ''' <summary>クラスの分け方を、合同の組ごとのクラス番号の並びにする。空なら学年の全クラスを一つずつ。</summary>
    Private Shared Function WakeParts(ByVal t As tblKantan) As List(Of List(Of Integer))
        ' For example, if a grade has classes 4, 5 and 6, then "1-2,3" gives [[4,5],[6]] and an
        ' empty field gives [[4],[5],[6]]. Numbers out of range and repeats within a part are
        ' dropped, and a part left with nothing is omitted.
        Dim cls = GradeClasses(t.iGakunen)
        Dim parts As New List(Of List(Of Integer))
        If Trim(t.sWake) = "" Then
            For Each c As Integer In cls : parts.Add(New List(Of Integer) From {c}) : Next
            Return parts
        End If
        For Each p As String In t.sWake.Split(","c)
            Dim one As New List(Of Integer)
            For Each q As String In p.Split("-"c)
                Dim k As Integer = CInt(Val(Trim(q)))
                If k >= 1 AndAlso k <= cls.Count AndAlso Not one.Contains(cls(k - 1)) Then one.Add(cls(k - 1))
            Next
            If one.Count > 0 Then parts.Add(one)
        Next
        Return parts
    End Function

    ''' <summary>クラスと同じ名前の教室（なければ 0）。科目に特別教室があればそれ。</summary>
    Private Shared Function RoomFor(ByVal c As Integer, ByVal l As Integer) As Integer
        ' A subject's own room wins when its index is in range. Otherwise the room whose trimmed
        ' name equals the class name is used, and failing that 0.
        If Lesson(l).intRoom >= 1 AndAlso Lesson(l).intRoom <= gintRoom Then Return Lesson(l).intRoom
        For r As Integer = 1 To gintRoom
            If Trim(Room(r).strName) = Trim(Class_Renamed(c).strName) Then Return r
        Next
        Return 0
    End Function

    Private Shared Function NewCRLT(ByVal c As Integer, ByVal l As Integer, ByVal t As Integer, ByVal units As Integer) As Define2.tblCRLT
        Dim x As New Define2.tblCRLT(True)
        x.intC = c : x.intR = RoomFor(c, l) : x.intL = l : x.intT = t
        ' Marks the first units positions of jFlg with ○, at most 32, which matches the 1–32 limit
        ' checked in StoreRows.
        For k As Integer = 1 To Math.Min(units, 32)
            Mid(x.jFlg, k, 1) = "○"
        Next
        Return x
    End Function

    ''' <summary>tKantan から授業と選択授業を作る。</summary>
    Private Sub CreateLessons()
        ' Maps a selection-group number to its Sentaku index, so later rows of the same group add
        ' rows to the same entry.
        Dim groupSen As New Dictionary(Of Integer, Integer)
        For k As Integer = 1 To IntKantanMAX
            Dim t As tblKantan = tKantan(k)
            For Each part As List(Of Integer) In WakeParts(t)
                ' A single class with no group becomes an ordinary JUGYO lesson. A joint part, or
                ' any row that has a group, goes to Sentaku.
                If t.iSen = 0 AndAlso part.Count = 1 Then
                    gintJyugyo += 1
                    ' The array is kept one slot past the count, and that spare slot is reset each
                    ' time the array grows.
                    ReDim Preserve JUGYO(gintJyugyo + 1)
                    JUGYO(gintJyugyo + 1).Initialize()
                    JUGYO(gintJyugyo) = New TblAllJYUGYO(True)
                    With JUGYO(gintJyugyo)
                        .intNum = gintJyugyo
                        .iOPT = gintKihon.iNM.Clone
                        .strName = Trim(Lesson(t.iKamoku).strName)
                        .strName1 = Trim(Lesson(t.iKamoku).strName1)
                        .strName2 = Trim(Lesson(t.iKamoku).strName2)
                        .numMAX = t.iTanni
                        .CRLT(0) = NewCRLT(part(0), t.iKamoku, t.iSensei, t.iTanni)
                        For j As Integer = 1 To t.iTanni
                            ' Each hour j gets Jnum and Knum j with HOPT 10. Hours of selection
                            ' lessons use 30 instead.
                            .intNKJH(j).intJnum = j : .intNKJH(j).intKnum = j : .intNKJH(j).intHOPT = 10
                        Next
                    End With
                Else
                    ' 合同の組、または同じ選択グループの行は一つの選択授業の行になる。
                    Dim s As Integer
                    ' Only named groups are reused. A joint part without a group always starts a
                    ' new Sentaku entry.
                    If t.iSen > 0 AndAlso groupSen.ContainsKey(t.iSen) Then
                        s = groupSen(t.iSen)
                    Else
                        gintSJyugyo += 1
                        ReDim Preserve Sentaku(gintSJyugyo + 1)
                        Sentaku(gintSJyugyo + 1) = New TblAllJYUGYO(True)
                        s = gintSJyugyo
                        Sentaku(s) = New TblAllJYUGYO(True)
                        With Sentaku(s)
                            .intNum = s
                            .iOPT = gintKihon.iNM.Clone
                            .strName = If(t.iSen > 0, strKSEN(t.iSen), Trim(Lesson(t.iKamoku).strName))
                            .strName1 = .strName : .strName2 = .strName
                            .numMAX = 0
                            .intCRLTMAX = 0
                        End With
                        If t.iSen > 0 Then groupSen(t.iSen) = s
                    End If
                    With Sentaku(s)
                        ' numMAX grows to the largest hour count among the rows. For example, rows
                        ' with 2 and then 3 hours give numMAX 3, and hour 3 is set up when the
                        ' second row arrives.
                        If t.iTanni > .numMAX Then
                            For j As Integer = .numMAX + 1 To t.iTanni
                                .intNKJH(j).intJnum = j : .intNKJH(j).intKnum = j : .intNKJH(j).intHOPT = 30
                                .JName(j) = "" : .JName1(j) = "" : .JName2(j) = ""
                            Next
                            .numMAX = t.iTanni
                        End If
                        ' Each class of the part becomes its own CRLT row with the row's subject
                        ' and teacher. Rows beyond 50 are not added.
                        For Each c As Integer In part
                            If .intCRLTMAX >= 50 Then Exit For
                            .intCRLTMAX += 1
                            .CRLT(.intCRLTMAX) = NewCRLT(c, t.iKamoku, t.iSensei, t.iTanni)
                        Next
                    End With
                End If
            Next
        Next
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        grdjyu.EndEdit()
        Dim msg As String = ""
        Dim bad As Integer = StoreRows(msg)
        ' The message shows the row number, and the current cell moves to that row so the user can
        ' correct it.
        If bad > 0 Then
            MessageBox.Show(Me, CStr(bad) & " 行目：" & msg, "授業の簡単設定", MessageBoxButtons.OK, MessageBoxIcon.Information)
            grdjyu.CurrentCell = grdjyu.Item(0, bad - 1)
            Exit Sub
        End If
        ' When no rows are stored, the form closes with Cancel and creates no lessons.
        If IntKantanMAX = 0 Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If
        ' The ItteModosi counters and the sItteJ/sItteS calls run before CreateLessons. They
        ' therefore act on the lessons as they were before this registration.
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteJ(0)
        ItteModosi.sItteS(0)
        CreateLessons()
        Call sJSSETALL(False)
        Call sfrmPaintALL()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmSetteiWZ2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' This runs on every close, whether OK, Cancel or the close box, and always re-enables the
        ' MDI parent.
        gintDAME = 0
        mdi2020.Instance.Enabled = True
    End Sub
End Class
