Option Strict Off
Option Explicit On

''' <summary>
''' 並べ替えのダイアログの共通部分。名前の一覧で行を選び、上へ・下へ・名前順で順番を変え、
''' [OK] で新しい順番（元の番号の並び）を ApplyOrder に渡す。[キャンセル] では何も変えない。
''' 呼び出し側は閉じたあと ReNumXXX で番号の付け替えをする（各要素の intNum に元の番号を入れておく）。
''' </summary>
Public Class frmSortBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows count() names in their current order 1 to n and lets the user permute them. On OK, the
    ''' list order becomes newOrder and is passed to the apply delegate. Each derived form binds the
    ''' three delegates to one global array and its count, and applies the order through Reorder.
    ''' OrderNo and the ListSort items are always moved together, so list row k shows the item whose
    ''' original number is OrderNo(k). Each derived form is kept as a single instance and is rebuilt
    ''' after disposal.
    ''' </summary>
    Friend WithEvents ListSort As New ListBox
    Friend WithEvents ButtonUp As New Button
    Friend WithEvents ButtonDown As New Button
    Friend WithEvents ButtonName As New Button
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button
    ''' <summary>一覧の行ごとの元の番号（1 から）。</summary>
    Protected OrderNo As New List(Of Integer)
    ''' <summary>
    ''' The delegates are called at each Load, so the list reflects the current count every time the
    ''' form opens.
    ''' </summary>
    Private ReadOnly _count As Func(Of Integer)
    Private ReadOnly _name As Func(Of Integer, String)
    Private ReadOnly _apply As Action(Of Integer())

    ''' <summary>
    ''' title は題名、count は並べる件数、name は番号 i（1 から）の名前。apply は [OK] で新しい順番を受け取る:
    ''' newOrder(k) は新しい k 番目（1 から）に来る元の番号（添字 0 は使わない）。
    ''' </summary>
    Public Sub New(ByVal title As String, ByVal count As Func(Of Integer), ByVal name As Func(Of Integer, String), ByVal apply As Action(Of Integer()))
        Me.Text = title
        _count = count : _name = name : _apply = apply
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(330, 360)
        ListSort.SetBounds(10, 10, 200, 340)
        ListSort.IntegralHeight = False
        ButtonUp.SetBounds(220, 10, 100, 28) : ButtonUp.Text = "上へ"
        ButtonDown.SetBounds(220, 44, 100, 28) : ButtonDown.Text = "下へ"
        ButtonName.SetBounds(220, 90, 100, 28) : ButtonName.Text = "名前順"
        ButtonOK.SetBounds(220, 284, 100, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(220, 318, 100, 28) : ButtonCancel.Text = "キャンセル"
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = ButtonOK
        Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {ListSort, ButtonUp, ButtonDown, ButtonName, ButtonOK, ButtonCancel})
    End Sub

    Private Sub frmSortBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both lists are rebuilt from 1 to n, so a reopened instance drops any moves that were
        ' never confirmed with OK.
        OrderNo.Clear()
        ListSort.Items.Clear()
        For i As Integer = 1 To _count()
            OrderNo.Add(i)
            ListSort.Items.Add(Trim(_name(i)))
        Next
        If ListSort.Items.Count > 0 Then ListSort.SelectedIndex = 0
    End Sub

    Private Sub MoveItem(ByVal d As Integer)
        Dim k As Integer = ListSort.SelectedIndex
        Dim k2 As Integer = k + d
        ' A move does nothing when there is no selection (-1), when Up is pressed on the top row,
        ' or when Down is pressed on the bottom row.
        If k < 0 OrElse k2 < 0 OrElse k2 >= ListSort.Items.Count Then Exit Sub
        ' The text and the number are swapped together to keep the rows aligned, and the selection
        ' follows the moved row.
        Dim s As Object = ListSort.Items(k) : ListSort.Items(k) = ListSort.Items(k2) : ListSort.Items(k2) = s
        Dim n As Integer = OrderNo(k) : OrderNo(k) = OrderNo(k2) : OrderNo(k2) = n
        ListSort.SelectedIndex = k2
    End Sub

    Private Sub ButtonUp_Click(sender As Object, e As EventArgs) Handles ButtonUp.Click
        MoveItem(-1)
    End Sub
    Private Sub ButtonDown_Click(sender As Object, e As EventArgs) Handles ButtonDown.Click
        MoveItem(1)
    End Sub

    ''' <summary>名前の文字コード順（同じ名前は今の順）。</summary>
    Private Sub ButtonName_Click(sender As Object, e As EventArgs) Handles ButtonName.Click
        Dim idx As New List(Of Integer)
        For k As Integer = 0 To ListSort.Items.Count - 1 : idx.Add(k) : Next
        Dim names As New List(Of String)
        For Each o As Object In ListSort.Items : names.Add(CStr(o)) : Next
        ' Row indexes are sorted instead of the names, so OrderNo can be rebuilt alongside them.
        ' Ordinal compares character codes, and ThenBy keeps equal names in their current order.
        ' For example, names B, A, B with numbers 1, 2, 3 become A, B, B with numbers 2, 1, 3.
        Dim sorted = idx.OrderBy(Function(k) names(k), StringComparer.Ordinal).ThenBy(Function(k) k).ToList()
        Dim newNo As New List(Of Integer)
        ListSort.Items.Clear()
        For Each k As Integer In sorted
            ListSort.Items.Add(names(k))
            newNo.Add(OrderNo(k))
        Next
        OrderNo = newNo
        If ListSort.Items.Count > 0 Then ListSort.SelectedIndex = 0
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Slot 0 is left unused. For example, OrderNo 3, 1, 2 gives newOrder {0, 3, 1, 2}.
        Dim newOrder(OrderNo.Count) As Integer
        For k As Integer = 0 To OrderNo.Count - 1
            newOrder(k + 1) = OrderNo(k)
        Next
        ' apply runs before DialogResult is set, so the data is reordered by the time the caller
        ' sees OK.
        _apply(newOrder)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>配列の 1..n を newOrder の順に並べ替え、各要素の intNum に元の番号を残す。</summary>
    Protected Shared Sub Reorder(Of T)(ByVal arr() As T, ByVal newOrder() As Integer)
        ' T must have a field named intNum. n is taken from newOrder, so arr needs at least n + 1
        ' elements.
        Dim num As Reflection.FieldInfo = GetType(T).GetField("intNum")
        Dim n As Integer = UBound(newOrder)
        Dim old(n) As T
        For i As Integer = 1 To n
            ' 要素は構造体なので、箱に入れた写しの intNum を書いて取り出す。
            Dim box As Object = arr(i)
            num.SetValue(box, i)
            old(i) = CType(box, T)
        Next
        ' This pass reads only from old, so arr can be overwritten in place. With newOrder {0, 3,
        ' 1, 2}, old item 3 lands first and keeps intNum 3. Element 0 of arr is never touched.
        For k As Integer = 1 To n
            arr(k) = old(newOrder(k))
        Next
    End Sub
End Class

''' <summary>クラスの並べ替え。</summary>
Public Class frmCSort
    Inherits frmSortBase
    Private Shared _instance As frmCSort
    Public Shared ReadOnly Property Instance As frmCSort
        Get
            ' The form is built again only when no live instance exists.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmCSort
            Return _instance
        End Get
    End Property
    Public Sub New()
        ' strName is passed through as is, and Load trims it for display.
        MyBase.New("クラスの順序", Function() gintClass, Function(i) Class_Renamed(i).strName, Sub(o) Reorder(Class_Renamed, o))
    End Sub
End Class

''' <summary>教室の並べ替え。</summary>
Public Class frmRSort
    Inherits frmSortBase
    Private Shared _instance As frmRSort
    Public Shared ReadOnly Property Instance As frmRSort
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmRSort
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New("教室の順序", Function() gintRoom, Function(i) Room(i).strName, Sub(o) Reorder(Room, o))
    End Sub
End Class

''' <summary>科目の並べ替え。</summary>
Public Class frmLSort
    Inherits frmSortBase
    Private Shared _instance As frmLSort
    Public Shared ReadOnly Property Instance As frmLSort
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmLSort
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New("科目の順序", Function() gintLesson, Function(i) Lesson(i).strName, Sub(o) Reorder(Lesson, o))
    End Sub
End Class

''' <summary>先生の並べ替え。</summary>
Public Class frmTSort
    Inherits frmSortBase
    Private Shared _instance As frmTSort
    Public Shared ReadOnly Property Instance As frmTSort
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmTSort
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New("先生の順序", Function() gintTeach, Function(i) Teach(i).strName, Sub(o) Reorder(Teach, o))
    End Sub
End Class

''' <summary>選択合同展開ＴＴ授業の並べ替え。</summary>
Public Class frmSSort
    Inherits frmSortBase
    Private Shared _instance As frmSSort
    Public Shared ReadOnly Property Instance As frmSSort
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSSort
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New("選択合同展開ＴＴ授業の順序", Function() gintSJyugyo, Function(i) Sentaku(i).strName, Sub(o) Reorder(Sentaku, o))
    End Sub
End Class
