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

    Public Sub New()
        MdiParent = mdi2020.Instance
        Me.ClientSize = New Size(520, 360)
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

    Protected Overridable Function Count() As Integer
        Return 0
    End Function
    Protected Overridable Function EntityName(ByVal n As Integer) As String
        Return ""
    End Function
    Protected Overridable Function StartNo() As Integer
        Return 1
    End Function
    Protected Overridable Function Caption() As String
        Return ""
    End Function

    Private Function Has(ByVal t As Define2.tblCRLT, ByVal n As Integer) As Boolean
        Select Case Kind
            Case 2 : Return t.intR = n
            Case 3 : Return t.intL = n
            Case Else : Return t.intT = n
        End Select
    End Function

    Private Shared Function NameOfNo(ByVal arrName As Func(Of Integer, String), ByVal n As Integer, ByVal max As Integer) As String
        If n < 1 OrElse n > max Then Return ""
        Return Trim(arrName(n))
    End Function

    Private Sub AddRow(ByVal t As Define2.tblCRLT, ByVal num As Integer, ByVal sName As String)
        grdJyu.Rows.Add(NameOfNo(Function(i) Class_Renamed(i).strName, t.intC, gintClass),
                        NameOfNo(Function(i) Room(i).strName, t.intR, gintRoom),
                        If(sName <> "", sName, NameOfNo(Function(i) Lesson(i).strName, t.intL, gintLesson)),
                        NameOfNo(Function(i) Teach(i).strName, t.intT, gintTeach),
                        CStr(num))
    End Sub

    ''' <summary>lblNo の番号の授業で表を作り直す。</summary>
    Public Sub JSPaint()
        Dim n As Integer = CInt(Val(lblNo.Text))
        grdJyu.Rows.Clear()
        If n < 1 OrElse n > Count() Then Exit Sub
        Me.Text = Caption() & "（" & EntityName(n) & "）"
        For j As Integer = 1 To gintJyugyo
            If Has(JUGYO(j).CRLT(0), n) Then AddRow(JUGYO(j).CRLT(0), JUGYO(j).numMAX, "")
        Next
        For s As Integer = 1 To gintSJyugyo
            For k As Integer = 1 To Sentaku(s).intCRLTMAX
                If Has(Sentaku(s).CRLT(k), n) Then
                    AddRow(Sentaku(s).CRLT(k), Sentaku(s).numMAX, Trim(Sentaku(s).strName) & "：" & NameOfNo(Function(i) Lesson(i).strName, Sentaku(s).CRLT(k).intL, gintLesson))
                End If
            Next
        Next
    End Sub

    Private Sub frmJSBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblNo.Text = CStr(StartNo())
        JSPaint()
    End Sub

    Private Sub Command4_Click(sender As Object, e As EventArgs) Handles Command4.Click
        Dim n As Integer = CInt(Val(lblNo.Text))
        If Count() <= 0 Then Exit Sub
        lblNo.Text = CStr(If(n >= Count(), 1, n + 1))
        JSPaint()
    End Sub
    Private Sub Command5_Click(sender As Object, e As EventArgs) Handles Command5.Click
        Dim n As Integer = CInt(Val(lblNo.Text))
        If Count() <= 0 Then Exit Sub
        lblNo.Text = CStr(If(n <= 1, Count(), n - 1))
        JSPaint()
    End Sub
    Private Sub Command1_Click(sender As Object, e As EventArgs) Handles Command1.Click
        Me.Close()
    End Sub
    ''' <summary>番号がなくなったウインドウはダブルクリックで閉じる。</summary>
    Private Sub frmJSBase_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Dim n As Integer = CInt(Val(lblNo.Text))
        If n = 0 Or n > Count() Then Me.Close()
    End Sub
End Class

Public Class frmRoomJS
    Inherits frmJSBase
    Public Sub New()
        MyBase.New() : Kind = 2 : Me.Name = "frmRoomJS"
    End Sub
    Public ReadOnly Property lblRoom As Label
        Get
            Return lblNo
        End Get
    End Property
    Protected Overrides Function Count() As Integer
        Return gintRoom
    End Function
    Protected Overrides Function EntityName(n As Integer) As String
        Return Trim(Room(n).strName)
    End Function
    Protected Overrides Function StartNo() As Integer
        Return gintRNO
    End Function
    Protected Overrides Function Caption() As String
        Return "教室の授業一覧"
    End Function
    Public Sub frmRoomJS_Paint(ByVal eventSender As Object)
        JSPaint()
    End Sub
End Class

Public Class frmLessonJS
    Inherits frmJSBase
    Public Sub New()
        MyBase.New() : Kind = 3 : Me.Name = "frmLessonJS"
    End Sub
    Public ReadOnly Property lblLesson As Label
        Get
            Return lblNo
        End Get
    End Property
    Protected Overrides Function Count() As Integer
        Return gintLesson
    End Function
    Protected Overrides Function EntityName(n As Integer) As String
        Return Trim(Lesson(n).strName)
    End Function
    Protected Overrides Function StartNo() As Integer
        Return gintLNO
    End Function
    Protected Overrides Function Caption() As String
        Return "科目の授業一覧"
    End Function
    Public Sub frmLessonJS_Paint(ByVal eventSender As Object)
        JSPaint()
    End Sub
End Class

Public Class frmTeachJS
    Inherits frmJSBase
    Public Sub New()
        MyBase.New() : Kind = 4 : Me.Name = "frmTeachJS"
    End Sub
    Public ReadOnly Property lblTeach As Label
        Get
            Return lblNo
        End Get
    End Property
    Protected Overrides Function Count() As Integer
        Return gintTeach
    End Function
    Protected Overrides Function EntityName(n As Integer) As String
        Return Trim(Teach(n).strName)
    End Function
    Protected Overrides Function StartNo() As Integer
        Return gintTNO
    End Function
    Protected Overrides Function Caption() As String
        Return "先生の授業一覧"
    End Function
    Public Sub frmTeachJS_Paint(ByVal eventSender As Object)
        JSPaint()
    End Sub
End Class
