Option Strict Off
Option Explicit On

''' <summary>
''' 教室・科目・先生ごとの授業一覧（クラスの frmClassJS に当たる）。その番号を含む授業と
''' 選択合同展開ＴＴ授業の組み合わせを、クラス・教室・科目・先生・時数の表で見せる。
''' 番号はラベル（lblRoom / lblLesson / lblTeach）に持ち、[前へ]・[次へ]で切り替える。
''' </summary>
Public Class frmJSBase
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdJyu As New DataGridView
    Friend WithEvents lblNo As New Label
    Friend WithEvents Command5 As New Button
    Friend WithEvents Command4 As New Button
    Friend WithEvents Command1 As New Button
    ''' <summary>2 教室、3 科目、4 先生。</summary>
    Protected Kind As Integer
    Private ReadOnly _caption As String
    ''' <summary>
    ''' Called on every use rather than copied, so the range check in JSPaint and the wrap in ShowNo
    ''' follow the current count.
    ''' </summary>
    Private ReadOnly _count As Func(Of Integer)
    ''' <summary>
    ''' Given n from 1 to the count, returns the name used in the window title.
    ''' </summary>
    Private ReadOnly _name As Func(Of Integer, String)
    Private ReadOnly _startNo As Func(Of Integer)

    ''' <summary>
    ''' kind は 2 教室・3 科目・4 先生、formName はウインドウの名前、caption は題名。count は件数、name は番号 n の名前、
    ''' startNo は開いたときに見せる番号。
    ''' </summary>
    Public Sub New(ByVal kind As Integer, ByVal formName As String, ByVal caption As String, ByVal count As Func(Of Integer), ByVal name As Func(Of Integer, String), ByVal startNo As Func(Of Integer))
        Me.Kind = kind : Me.Name = formName
        _caption = caption : _count = count : _name = name : _startNo = startNo
        MdiParent = mdi2020.Instance
        Me.ClientSize = New Size(520, 360)
        ' The hidden label is the only store of the current number, kept as text and read back
        ' with Val.
        lblNo.SetBounds(6, 8, 40, 22) : lblNo.Visible = False
        Command5.SetBounds(6, 6, 70, 26) : Command5.Text = "前へ"
        Command4.SetBounds(80, 6, 70, 26) : Command4.Text = "次へ"
        Command1.SetBounds(154, 6, 70, 26) : Command1.Text = "閉じる"
        grdJyu.SetBounds(6, 38, 508, 316)
        grdJyu.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grdJyu.ReadOnly = True
        grdJyu.AllowUserToAddRows = False
        grdJyu.AllowUserToDeleteRows = False
        grdJyu.RowHeadersVisible = False
        grdJyu.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        For Each h As String In New String() {"クラス", "教室", "科目", "先生", "時数"}
            grdJyu.Columns.Add(h, h)
        Next
        Me.Controls.AddRange(New Control() {lblNo, Command5, Command4, Command1, grdJyu})
    End Sub

    Private Function Count() As Integer
        Return _count()
    End Function

    ''' <summary>
    ''' Kind picks which field of the entry is compared with n: room for 2, lesson for 3, and the
    ''' teacher for any other value.
    ''' </summary>
    Private Function Has(ByVal t As Define2.tblCRLT, ByVal n As Integer) As Boolean
        Select Case Kind
            Case 2 : Return t.intR = n
            Case 3 : Return t.intL = n
            Case Else : Return t.intT = n
        End Select
    End Function

    Private Shared Function NameOfNo(ByVal arrName As Func(Of Integer, String), ByVal n As Integer, ByVal max As Integer) As String
        ' Numbers outside 1..max, including an unset 0, give empty text without reading the array.
        ' With intR = 0 the room cell is blank.
        If n < 1 OrElse n > max Then Return ""
        Return Trim(arrName(n))
    End Function

    ''' <summary>
    ''' One grid row per entry; a non-empty sName replaces the lesson name that would otherwise come
    ''' from intL.
    ''' </summary>
    Private Sub AddRow(ByVal t As Define2.tblCRLT, ByVal num As Integer, ByVal sName As String)
        grdJyu.Rows.Add(NameOfNo(Function(i) Class_Renamed(i).strName, t.intC, gintClass),
                        NameOfNo(Function(i) Room(i).strName, t.intR, gintRoom),
                        If(sName <> "", sName, NameOfNo(Function(i) Lesson(i).strName, t.intL, gintLesson)),
                        NameOfNo(Function(i) Teach(i).strName, t.intT, gintTeach),
                        CStr(num))
    End Sub

    ''' <summary>lblNo の番号の授業で表を作り直す。</summary>
    Public Sub JSPaint()
        ' Text that is not a number gives 0 through Val, so the grid is left empty.
        Dim n As Integer = CInt(Val(lblNo.Text))
        grdJyu.Rows.Clear()
        ' The grid is cleared before the range check, so an invalid number leaves an empty table
        ' and the previous title.
        If n < 1 OrElse n > Count() Then Exit Sub
        Me.Text = _caption & "（" & Trim(_name(n)) & "）"
        For j As Integer = 1 To gintJyugyo
            ' Only the main entry CRLT(0) of each lesson is tested, and its numMAX is shown as the
            ' hours.
            If Has(JUGYO(j).CRLT(0), n) Then AddRow(JUGYO(j).CRLT(0), JUGYO(j).numMAX, "")
        Next
        For s As Integer = 1 To gintSJyugyo
            ' Selection entries run from 1 to intCRLTMAX. Each matching one adds its own row,
            ' labelled "selection name：lesson name" and showing the selection's numMAX.
            For k As Integer = 1 To Sentaku(s).intCRLTMAX
                If Has(Sentaku(s).CRLT(k), n) Then
                    AddRow(Sentaku(s).CRLT(k), Sentaku(s).numMAX, Trim(Sentaku(s).strName) & "：" & NameOfNo(Function(i) Lesson(i).strName, Sentaku(s).CRLT(k).intL, gintLesson))
                End If
            Next
        Next
    End Sub

    Private Sub frmJSBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The start number is read from the delegate on every load, so a reopened window follows
        ' the current global.
        lblNo.Text = CStr(_startNo())
        JSPaint()
    End Sub

    ''' <summary>n 番（最後の次は最初、最初の前は最後）を見せる。</summary>
    Private Sub ShowNo(ByVal n As Integer)
        ' With no entries the label is left as it is and nothing is redrawn.
        If Count() <= 0 Then Exit Sub
        ' Numbers wrap around. With a count of 5, 6 becomes 1 and 0 becomes 5.
        lblNo.Text = CStr(If(n > Count(), 1, If(n < 1, Count(), n)))
        JSPaint()
    End Sub
    Private Sub Command4_Click(sender As Object, e As EventArgs) Handles Command4.Click
        ' Next and Previous step from the label's value; ShowNo handles the wrap.
        ShowNo(CInt(Val(lblNo.Text)) + 1)
    End Sub
    Private Sub Command5_Click(sender As Object, e As EventArgs) Handles Command5.Click
        ShowNo(CInt(Val(lblNo.Text)) - 1)
    End Sub
    Private Sub Command1_Click(sender As Object, e As EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
    ''' <summary>番号がなくなったウインドウはダブルクリックで閉じる。</summary>
    Private Sub frmJSBase_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Dim n As Integer = CInt(Val(lblNo.Text))
        ' A number of 0, or one left above the count after entries were removed, closes the window
        ' on double-click.
        If n = 0 Or n > Count() Then Me.Close()
    End Sub
End Class

Public Class frmRoomJS
    Inherits frmJSBase
    Public Sub New()
        ' Kind 2 compares intR; the count, names and start number come from gintRoom, Room and
        ' gintRNO.
        MyBase.New(2, "frmRoomJS", "教室の授業一覧", Function() gintRoom, Function(n) Room(n).strName, Function() gintRNO)
    End Sub
    ''' <summary>
    ''' Exposes the shared number label under this name, so callers can read or set the shown room
    ''' before calling frmRoomJS_Paint.
    ''' </summary>
    Public ReadOnly Property lblRoom As Label
        Get
            Return lblNo
        End Get
    End Property
    ''' <summary>
    ''' The argument is not used; the table is rebuilt from the label's current number.
    ''' </summary>
    Public Sub frmRoomJS_Paint(ByVal eventSender As Object)
        JSPaint()
    End Sub
End Class

Public Class frmLessonJS
    Inherits frmJSBase
    Public Sub New()
        ' Kind 3 compares intL, with gintLesson, Lesson and gintLNO.
        MyBase.New(3, "frmLessonJS", "科目の授業一覧", Function() gintLesson, Function(n) Lesson(n).strName, Function() gintLNO)
    End Sub
    Public ReadOnly Property lblLesson As Label
        Get
            Return lblNo
        End Get
    End Property
    Public Sub frmLessonJS_Paint(ByVal eventSender As Object)
        JSPaint()
    End Sub
End Class

Public Class frmTeachJS
    Inherits frmJSBase
    Public Sub New()
        ' Kind 4 compares intT, with gintTeach, Teach and gintTNO.
        MyBase.New(4, "frmTeachJS", "先生の授業一覧", Function() gintTeach, Function(n) Teach(n).strName, Function() gintTNO)
    End Sub
    Public ReadOnly Property lblTeach As Label
        Get
            Return lblNo
        End Get
    End Property
    Public Sub frmTeachJS_Paint(ByVal eventSender As Object)
        JSPaint()
    End Sub
End Class
