Option Strict Off
Option Explicit On

''' <summary>
''' 一覧から選ぶダイアログの共通部分。説明の行、一覧（複数選択はチェック、単一選択はリスト）、
''' [OK]・[キャンセル]。項目の番号は ItemNo（1 から）で持つ。
''' </summary>
Public Class frmPickBase
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelDescription As New Label
    ''' <summary>
    ''' Both modes use the same check list. Single-choice mode is enforced by ListPick_ItemCheck,
    ''' which keeps only one row checked.
    ''' </summary>
    Friend WithEvents ListPick As New CheckedListBox
    Friend WithEvents ButtonAll As New Button
    Friend WithEvents ButtonNone As New Button
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button
    ''' <summary>一覧の行ごとの番号。</summary>
    Protected ItemNo As New List(Of Integer)
    ''' <summary>
    ''' This is fixed by the constructor. It decides whether the all/none buttons show and how picks
    ''' are read.
    ''' </summary>
    Private _multi As Boolean

    Public Sub New(ByVal multi As Boolean)
        _multi = multi
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(360, 420)
        LabelDescription.SetBounds(10, 8, 340, 36)
        ListPick.SetBounds(10, 48, 230, 362)
        ListPick.IntegralHeight = False
        ListPick.CheckOnClick = True
        ButtonAll.SetBounds(250, 48, 100, 28) : ButtonAll.Text = "全選択"
        ButtonNone.SetBounds(250, 82, 100, 28) : ButtonNone.Text = "全解除"
        ButtonAll.Visible = multi : ButtonNone.Visible = multi
        ButtonOK.SetBounds(250, 348, 100, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(250, 382, 100, 28) : ButtonCancel.Text = "キャンセル"
        ' Cancel closes the dialog through DialogResult without calling Commit. ButtonOK has no
        ' DialogResult, so whether it closes is left to ButtonOK_Click.
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {LabelDescription, ListPick, ButtonAll, ButtonNone, ButtonOK, ButtonCancel})
    End Sub

    ''' <summary>一覧を作り直す。</summary>
    Protected Sub FillList(ByVal n As Integer, ByVal getName As Func(Of Integer, String), Optional ByVal isChecked As Func(Of Integer, Boolean) = Nothing)
        ListPick.Items.Clear()
        ItemNo.Clear()
        For i As Integer = 1 To n
            ItemNo.Add(i)
            ' Rows take numbers 1 to n, so ItemNo(k) is k+1 and stays parallel to the rows. A row
            ' starts checked only when isChecked is given and returns True. If n is 0 or less, the
            ' list stays empty.
            ListPick.Items.Add(getName(i), isChecked IsNot Nothing AndAlso isChecked(i))
        Next
    End Sub

    ''' <summary>チェックした番号（一覧の順）。単一選択では選んだ行（なければチェックの最初）。</summary>
    Protected Function PickedNos() As List(Of Integer)
        Dim r As New List(Of Integer)
        ' Multi mode returns every checked number in row order, for example [1, 4] when rows 0 and
        ' 3 are checked.
        If _multi Then
            For k As Integer = 0 To ListPick.Items.Count - 1
                If ListPick.GetItemChecked(k) Then r.Add(ItemNo(k))
            Next
        Else
            ' In single mode the selected row wins over the checked one. For example, with row 2
            ' selected and row 4 checked, the result is [3]. With neither, the result is an empty
            ' list.
            If ListPick.SelectedIndex >= 0 Then
                r.Add(ItemNo(ListPick.SelectedIndex))
            ElseIf ListPick.CheckedIndices.Count > 0 Then
                r.Add(ItemNo(ListPick.CheckedIndices(0)))
            End If
        End If
        Return r
    End Function

    ''' <summary>[OK] の処理。False を返すと閉じない。</summary>
    Protected Overridable Function Commit() As Boolean
        Return True
    End Function

    Private Sub ListPick_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListPick.ItemCheck
        ' 単一選択ではチェックはひとつだけ。
        If Not _multi AndAlso e.NewValue = CheckState.Checked Then
            For k As Integer = 0 To ListPick.Items.Count - 1
                If k <> e.Index AndAlso ListPick.GetItemChecked(k) Then ListPick.SetItemChecked(k, False)
            Next
            ListPick.SelectedIndex = e.Index
        End If
    End Sub

    Private Sub ListPick_DoubleClick(sender As Object, e As EventArgs) Handles ListPick.DoubleClick
        ' A double-click goes through ButtonOK, so Commit still decides whether the dialog closes.
        If Not _multi AndAlso ListPick.SelectedIndex >= 0 Then ButtonOK.PerformClick()
    End Sub

    Private Sub ButtonAll_Click(sender As Object, e As EventArgs) Handles ButtonAll.Click
        ' Each SetItemChecked raises ItemCheck, but in multi mode that handler does nothing.
        For k As Integer = 0 To ListPick.Items.Count - 1 : ListPick.SetItemChecked(k, True) : Next
    End Sub
    Private Sub ButtonNone_Click(sender As Object, e As EventArgs) Handles ButtonNone.Click
        For k As Integer = 0 To ListPick.Items.Count - 1 : ListPick.SetItemChecked(k, False) : Next
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' When Commit returns False, the dialog just stays open with no message.
        If Commit() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class

''' <summary>
''' AI の再作成で対象にするもの（optMASK = 1）を選ぶ一覧の共通部分。noun は「先生」などの呼び名、count は件数、
''' name は番号 i の名前、mask・setMask は番号 i の optMASK を読む・書く。
''' </summary>
Public Class frmMaskPickBase
    Inherits frmPickBase
    ''' <summary>
    ''' These callbacks are run each time they are used, so the count and names are read afresh at
    ''' Load and again at Commit.
    ''' </summary>
    Private ReadOnly _count As Func(Of Integer)
    Private ReadOnly _name As Func(Of Integer, String)
    Private ReadOnly _mask As Func(Of Integer, Integer)
    Private ReadOnly _setMask As Action(Of Integer, Integer)
    Public Sub New(ByVal noun As String, ByVal count As Func(Of Integer), ByVal name As Func(Of Integer, String), ByVal mask As Func(Of Integer, Integer), ByVal setMask As Action(Of Integer, Integer))
        MyBase.New(True)
        _count = count : _name = name : _mask = mask : _setMask = setMask
        Me.Text = "対象の" & noun & "の指定"
        LabelDescription.Text = "作成の対象にする" & noun & "にチェックをつけてください"
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Names are trimmed. A row is checked only when its optMASK is exactly 1.
        FillList(_count(), Function(i) Trim(_name(i)), Function(i) _mask(i) = 1)
    End Sub
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        ' Every number from 1 to the count is rewritten, so any value other than 1 on an unchecked
        ' item becomes 0. For example, with a count of 5 and [2, 4] checked, the masks become 0,
        ' 1, 0, 1, 0.
        For i As Integer = 1 To _count()
            _setMask(i, If(p.Contains(i), 1, 0))
        Next
        ' The flag is set on every OK, even when no mask changed.
        gintUpdateFlg = 1
        Return True
    End Function
End Class

''' <summary>AI の再作成で対象にする先生（optMASK = 1）を選ぶ。</summary>
Public Class frmMASKTeachSEL
    Inherits frmMaskPickBase
    Private Shared _instance As frmMASKTeachSEL
    Public Shared ReadOnly Property Instance As frmMASKTeachSEL
        Get
            ' The same form is handed back until it has been disposed. After that, a new one is
            ' built and its constructor runs again.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmMASKTeachSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        ' Items are numbered from 1 and read straight from Teach. The count is gintTeach at the
        ' moment of the call.
        MyBase.New("先生", Function() gintTeach, Function(i) Teach(i).strName, Function(i) Teach(i).optMASK, Sub(i, v) Teach(i).optMASK = v)
    End Sub
End Class

''' <summary>AI の再作成で対象にするクラス（optMASK = 1）を選ぶ。</summary>
Public Class frmMASKClassSEL
    Inherits frmMaskPickBase
    Private Shared _instance As frmMASKClassSEL
    Public Shared ReadOnly Property Instance As frmMASKClassSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmMASKClassSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        ' Items are numbered from 1 and read from Class_Renamed, with gintClass as the count.
        MyBase.New("クラス", Function() gintClass, Function(i) Class_Renamed(i).strName, Function(i) Class_Renamed(i).optMASK, Sub(i, v) Class_Renamed(i).optMASK = v)
    End Sub
End Class

''' <summary>AI の再作成で対象にする科目（optMASK = 1）を選ぶ。</summary>
Public Class frmMASKLessonSEL
    Inherits frmMaskPickBase
    Private Shared _instance As frmMASKLessonSEL
    Public Shared ReadOnly Property Instance As frmMASKLessonSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmMASKLessonSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        ' Items are numbered from 1 and read from Lesson, with gintLesson as the count.
        MyBase.New("科目", Function() gintLesson, Function(i) Lesson(i).strName, Function(i) Lesson(i).optMASK, Sub(i, v) Lesson(i).optMASK = v)
    End Sub
End Class

''' <summary>連駒（科目指定）の作成で使う科目を選ぶ。選ばずに閉じると gintKamokuLL = 0（中止）。</summary>
Public Class frmMLessonSEL
    Inherits frmPickBase
    Private Shared _instance As frmMLessonSEL
    Public Shared ReadOnly Property Instance As frmMLessonSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmMLessonSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New(False)
        Me.Text = "科目の指定"
        LabelDescription.Text = "配置しなおす科目を選んでください"
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The value is cleared on each Load, so closing with Cancel or the window's close box
        ' leaves it at 0.
        gintKamokuLL = 0
        ' No row starts checked, so each opening begins with no subject picked.
        FillList(gintLesson, Function(i) Trim(Lesson(i).strName), Function(i) False)
    End Sub
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        ' Returning False keeps the dialog open until a subject is chosen.
        If p.Count = 0 Then Return False
        ' Single-choice mode yields at most one number, so p(0) is the picked subject.
        gintKamokuLL = p(0)
        Return True
    End Function
End Class

''' <summary>自習にするコマの監督の先生を選び、subMakeJisyu で自習の授業を作る。</summary>
Public Class frmJiTeachSEL
    Inherits frmPickBase
    Private Shared _instance As frmJiTeachSEL
    Public Shared ReadOnly Property Instance As frmJiTeachSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmJiTeachSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New(False)
        Me.Text = "自習監督の先生"
        LabelDescription.Text = "自習にして監督する先生を選んでください"
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' No row starts checked, so the teacher must be picked each time.
        FillList(gintTeach, Function(i) Trim(Teach(i).strName), Function(i) False)
    End Sub
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        If p.Count = 0 Then Return False
        ' JisyuTTH is set before subMakeJisyu runs. With no teacher picked, neither happens and
        ' the dialog stays open.
        JisyuTTH = p(0)
        TENAOSI.subMakeJisyu()
        Return True
    End Function
End Class
