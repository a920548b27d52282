Option Strict Off
Option Explicit On

''' <summary>
''' 授業（または選択授業）をチェックで選ぶダイアログの共通部分。上に [決定]・[キャンセル]、
''' 下の Frame4 に一件一つのチェックボックス chkSenPrn3(1..件数) を LowPer 行ずつの列に並べる。
''' 印は prin.gintPrnOptJyu（選択授業は gintPrnOptSen）の FLG に入り、添字 0 の iNum が件数。
''' </summary>
Public Class frmJyugyoBase
    Inherits System.Windows.Forms.Form

    Public ToolTip1 As New ToolTip
    Public WithEvents Frame4 As New Panel
    Public WithEvents _comSenPrn3_0 As New Button
    Public WithEvents _comSenPrn3_1 As New Button
    Public WithEvents _comSenPrn3_4 As New Button
    Public WithEvents _chkSenPrn3_0 As New CheckBox
    ''' <summary>
    ''' Index 0 is the hidden template _chkSenPrn3_0, and 1 to the item count are the boxes Loading
    ''' creates. The array stays Nothing until the first Loading.
    ''' </summary>
    Public chkSenPrn3() As CheckBox
    ''' <summary>一列に並べる行数。</summary>
    Public Property LowPer As Integer = 20

    ''' <summary>
    ''' Builds the fixed parts: OK and Cancel buttons at the top and the scrolling Frame4 below,
    ''' which stretches with the form because it is anchored on all four sides. The per-item check
    ''' boxes are not made here; Loading creates them when the form loads.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(760, 450)
        _comSenPrn3_0.SetBounds(4, 4, 75, 22) : _comSenPrn3_0.Text = "決定"
        _comSenPrn3_1.SetBounds(84, 4, 75, 22) : _comSenPrn3_1.Text = "キャンセル"
        _comSenPrn3_4.SetBounds(4, 30, 75, 22) : _comSenPrn3_4.Text = "次の列へ" : _comSenPrn3_4.Visible = False
        _chkSenPrn3_0.SetBounds(0, 0, 150, 18) : _chkSenPrn3_0.Visible = False
        Frame4.SetBounds(4, 66, 752, 380)
        Frame4.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Frame4.AutoScroll = True
        Frame4.BorderStyle = BorderStyle.FixedSingle
        ' Esc runs the Cancel button's click handler, so the marks table is left as it was.
        Me.CancelButton = _comSenPrn3_1
        Me.Controls.AddRange(New Control() {_comSenPrn3_0, _comSenPrn3_1, _comSenPrn3_4, _chkSenPrn3_0, Frame4})
    End Sub

    ''' <summary>題名（呼び出し側が開く前に入れる）。</summary>
    Public Property TitleText As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    ''' <summary>件数。</summary>
    Protected Overridable Function ItemCount() As Integer
        Return gintJyugyo
    End Function
    ''' <summary>番号 i の表示名（クラス 科目 先生）。</summary>
    Protected Overridable Function ItemName(ByVal i As Integer) As String
        With JUGYO(i).CRLT(0)
            Dim s As String = ""
            ' Each part is added only when its index is within its table, so an index of 0 leaves
            ' that part out and the name has no extra spaces.
            If .intC >= 1 AndAlso .intC <= gintClass Then s &= Trim(Class_Renamed(.intC).strName) & " "
            If .intL >= 1 AndAlso .intL <= gintLesson Then s &= Trim(Lesson(.intL).strName) & " "
            If .intT >= 1 AndAlso .intT <= gintTeach Then s &= Trim(Teach(.intT).strName)
            Return Trim(s)
        End With
    End Function
    ''' <summary>印の表。</summary>
    Friend Overridable Property Marks As prin.tprnTBL()
        Get
            ' The derived Sentaku dialog overrides this to point at gintPrnOptSen, so Loading and
            ' Closes work on whichever table the form uses.
            Return prin.gintPrnOptJyu
        End Get
        Set(value As prin.tprnTBL())
            prin.gintPrnOptJyu = value
        End Set
    End Property

    ''' <summary>チェックボックスを作り、前の印を入れる。</summary>
    Public Overridable Sub Loading()
        Dim n As Integer = ItemCount()
        Dim m() As prin.tprnTBL = Marks
        ' Sizes the table to hold entries 0 to n+1 while keeping earlier marks, so m(i) exists for
        ' every box made below.
        ReDim Preserve m(n + 1)
        Marks = m
        If chkSenPrn3 IsNot Nothing Then
            For i As Integer = 1 To UBound(chkSenPrn3)
                ' Removes and disposes the boxes from an earlier Loading so they do not pile up.
                ' The loop starts at 1, so the template at index 0 is kept.
                If chkSenPrn3(i) IsNot Nothing Then Frame4.Controls.Remove(chkSenPrn3(i)) : chkSenPrn3(i).Dispose()
            Next
        End If
        ReDim chkSenPrn3(n)
        chkSenPrn3(0) = _chkSenPrn3_0
        ' A LowPer of 0 or less falls back to 20, which keeps the \ and Mod below from dividing by
        ' zero.
        Dim rows As Integer = If(LowPer > 0, LowPer, 20)
        Dim w As Integer = 180, h As Integer = 20
        For i As Integer = 1 To n
            chkSenPrn3(i) = New CheckBox With {.Tag = i, .Text = ItemName(i), .AutoEllipsis = True}
            ' Fills columns top to bottom. With 20 rows, item 23 is in column 22 \ 20 = 1 and row
            ' 22 Mod 20 = 2, so it sits at x 184, y 44.
            chkSenPrn3(i).SetBounds(4 + ((i - 1) \ rows) * w, 4 + ((i - 1) Mod rows) * h, w - 8, h)
            ToolTip1.SetToolTip(chkSenPrn3(i), chkSenPrn3(i).Text)
            chkSenPrn3(i).CheckState = If(m(i).FLG = 1, CheckState.Checked, CheckState.Unchecked)
        Next
        ' Skip(1) leaves out the template, which belongs to the form rather than Frame4.
        If n > 0 Then Frame4.Controls.AddRange(chkSenPrn3.Skip(1).ToArray())
    End Sub

    ''' <summary>閉じるときの処理。False を返すと閉じない。決定なら印を表に書く。</summary>
    Public Overridable Function Closes() As Boolean
        If Me.DialogResult = DialogResult.OK Then
            Dim m() As prin.tprnTBL = Marks
            ' Stops at whichever is smaller, the current item count or the number of boxes made,
            ' so a count that has changed since Loading cannot index past either array.
            Dim n As Integer = Math.Min(ItemCount(), UBound(chkSenPrn3))
            ' The count in entry 0 is rebuilt from scratch, so it always equals the number of FLG
            ' = 1 entries from 1 to n.
            m(0).iNum = 0
            For i As Integer = 1 To n
                m(i).FLG = If(chkSenPrn3(i).CheckState = CheckState.Checked, 1, 0)
                If m(i).FLG = 1 Then m(0).iNum += 1
            Next
            Marks = m
        End If
        ' The base version always allows closing. When it returns False, the OK handler sets the
        ' result back to None.
        Return True
    End Function

    Private Sub frmJyugyoBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clears a result left over from an earlier showing before the boxes are built.
        Me.DialogResult = DialogResult.None
        Loading()
    End Sub

    Private Sub _comSenPrn3_0_Click(sender As Object, e As EventArgs) Handles _comSenPrn3_0.Click
        ' The result is set before Closes runs, because Closes writes the marks only when it sees
        ' OK.
        Me.DialogResult = DialogResult.OK
        If Closes() Then
            Me.Close()
        Else
            ' Closes が結果を Cancel にして断ったときも、ダイアログは開いたままにする。
            Me.DialogResult = DialogResult.None
        End If
    End Sub

    Private Sub _comSenPrn3_1_Click(sender As Object, e As EventArgs) Handles _comSenPrn3_1.Click
        Me.DialogResult = DialogResult.Cancel
        ' Closes runs with Cancel, so in the base version nothing is written.
        Closes()
        Me.Close()
    End Sub
End Class

''' <summary>選択授業（Sentaku）をチェックで選ぶダイアログの共通部分。印は prin.gintPrnOptSen。</summary>
Public Class frmSentakuBase
    Inherits frmJyugyoBase

    Protected Overrides Function ItemCount() As Integer
        Return gintSJyugyo
    End Function
    Protected Overrides Function ItemName(i As Integer) As String
        Return Trim(Sentaku(i).strName)
    End Function
    Friend Overrides Property Marks As prin.tprnTBL()
        Get
            Return prin.gintPrnOptSen
        End Get
        Set(value As prin.tprnTBL())
            prin.gintPrnOptSen = value
        End Set
    End Property

    ''' <summary>チェックボックスを作ったあとに呼ばれる（派生フォームの設定用）。</summary>
    Public Overridable Sub AfterLoading()
    End Sub

    Public Overrides Sub Loading()
        ' 毎回印を消してから選ばせる。
        Dim m(gintSJyugyo + 1) As prin.tprnTBL
        prin.gintPrnOptSen = m
        MyBase.Loading()
        ' Runs after the base has created and placed the boxes, so an override can change them.
        AfterLoading()
    End Sub
End Class
