Option Strict Off
Option Explicit On

''' <summary>
''' 授業の追加登録の 1 段目。先生・科目（・教室）をチェックした順に選び、科目の時数を決めて、
''' クラスを選ぶ frmJClassSEL に進む。選んだものは prin.WKintPrnOptTeach / WKintPrnOptLesson /
''' WKintPrnOptRoom（添字 0 の iNum が件数、1 からチェックした順）と gintKTANI（科目ごとの時数）に入れる。
''' </summary>
Public Class frmJTeachSEL
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelDescription As New Label
    Friend WithEvents ListTeach As New CheckedListBox
    Friend WithEvents ListLesson As New CheckedListBox
    Friend WithEvents ListRoom As New CheckedListBox
    Friend WithEvents LabelTani As New Label
    Friend WithEvents NumTani As New NumericUpDown
    Friend WithEvents ButtonNext As New Button
    Friend WithEvents ButtonCancel As New Button
    ''' <summary>
    ''' Lists of 1-based numbers in the order their boxes were checked, kept in step by TrackOrder.
    ''' </summary>
    Protected OrderT As New List(Of Integer)
    Protected OrderL As New List(Of Integer)
    Protected OrderR As New List(Of Integer)

    Private Shared _instance As frmJTeachSEL
    Public Shared ReadOnly Property Instance As frmJTeachSEL
        Get
            ' A disposed instance is replaced, so every call returns a live form.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmJTeachSEL
            Return _instance
        End Get
    End Property

    Public Sub New()
        Me.Text = "授業の追加登録（先生と科目の選択）"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(600, 440)
        LabelDescription.SetBounds(10, 8, 580, 34)
        LabelDescription.Text = "先生と科目にチェックをつけてください（チェックした順に組み合わせます）。教室は特別教室を使うときだけ選びます。"
        ListTeach.SetBounds(10, 46, 185, 350) : ListLesson.SetBounds(205, 46, 185, 350) : ListRoom.SetBounds(400, 46, 185, 350)
        For Each l As CheckedListBox In New CheckedListBox() {ListTeach, ListLesson, ListRoom}
            l.CheckOnClick = True : l.IntegralHeight = False
        Next
        LabelTani.SetBounds(10, 406, 90, 24) : LabelTani.Text = "時数（週）"
        ' The hours field only accepts 1 to Limit_of_TANISU.
        NumTani.SetBounds(100, 404, 60, 24) : NumTani.Minimum = 1 : NumTani.Maximum = Limit_of_TANISU
        ButtonNext.SetBounds(380, 402, 100, 28) : ButtonNext.Text = "次へ"
        ButtonCancel.SetBounds(485, 402, 100, 28) : ButtonCancel.Text = "キャンセル"
        ' Cancel ends the modal dialog through DialogResult alone, so nothing is written to the
        ' prin tables.
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {LabelDescription, ListTeach, ListLesson, ListRoom, LabelTani, NumTani, ButtonNext, ButtonCancel})
    End Sub

    Protected Overridable Sub frmJTeachSEL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The order lists are cleared together with the item lists, so no stale numbers survive a
        ' reopen.
        OrderT.Clear() : OrderL.Clear() : OrderR.Clear()
        ListTeach.Items.Clear() : ListLesson.Items.Clear() : ListRoom.Items.Clear()
        For i As Integer = 1 To gintTeach : ListTeach.Items.Add(Trim(Teach(i).strName)) : Next
        For i As Integer = 1 To gintLesson : ListLesson.Items.Add(Trim(Lesson(i).strName)) : Next
        For i As Integer = 1 To gintRoom : ListRoom.Items.Add(Trim(Room(i).strName)) : Next
        ' The default is gintJTANI when it is positive and 3 otherwise, clamped to
        ' 1..Limit_of_TANISU. gintJTANI = 0 gives 3; a value above the limit gives the limit.
        NumTani.Value = Math.Max(1, Math.Min(Limit_of_TANISU, If(gintJTANI > 0, gintJTANI, 3)))
    End Sub

    ''' <summary>チェックした順を覚える（一覧の行 k は番号 k + 1）。</summary>
    Friend Shared Sub TrackOrder(ByVal order As List(Of Integer), ByVal e As ItemCheckEventArgs)
        ' ItemCheck fires before the box changes, so NewValue is the state being set. A repeated
        ' check is ignored, and unchecking removes the number, so checking it again puts it at the
        ' end. Checking rows 2 then 0 gives [3, 1].
        If e.NewValue = CheckState.Checked Then
            If Not order.Contains(e.Index + 1) Then order.Add(e.Index + 1)
        Else
            order.Remove(e.Index + 1)
        End If
    End Sub
    Private Sub ListTeach_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListTeach.ItemCheck
        TrackOrder(OrderT, e)
    End Sub
    Private Sub ListLesson_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListLesson.ItemCheck
        TrackOrder(OrderL, e)
    End Sub
    Private Sub ListRoom_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ListRoom.ItemCheck
        TrackOrder(OrderR, e)
    End Sub

    ''' <summary>順番の表（添字 0 の iNum が件数）に入れる。</summary>
    Friend Shared Function ToTable(ByVal order As List(Of Integer), ByVal n As Integer) As prin.tprnTBL()
        ' The array always has n + 2 slots. Slot 0's iNum is the count, and slots 1..count get the
        ' number, its rank in iJUN and FLG 1; later slots stay zero. Order [3, 1] gives t(0).iNum
        ' 2, t(1) = 3 with rank 1, and t(2) = 1 with rank 2.
        Dim t(n + 1) As prin.tprnTBL
        t(0).iNum = order.Count
        For k As Integer = 0 To order.Count - 1
            t(k + 1).iNum = order(k)
            t(k + 1).iJUN = k + 1
            t(k + 1).FLG = 1
        Next
        Return t
    End Function

    ''' <summary>選んだ科目 lessons を順番の表に入れ、その時数を tani にする。クラスの表は次の段で選ぶので空にする。</summary>
    Friend Shared Sub SetLessonsTani(ByVal lessons As List(Of Integer), ByVal tani As Integer)
        ' Shared with frmJTLessonSEL, so both ways into the class step leave the same tables
        ' behind.
        prin.WKintPrnOptLesson = ToTable(lessons, gintLesson)
        ' ReDim without Preserve empties the class table for the next step.
        ReDim prin.WKintPrnOptClass(gintClass + 1)
        ' Preserve keeps the hours already stored for other lessons; only the picked lessons get
        ' tani. gintJTANI also becomes the default for the next opening.
        ReDim Preserve gintKTANI(gintLesson + 1)
        gintJTANI = tani
        For Each l As Integer In lessons
            gintKTANI(l) = gintJTANI
        Next
    End Sub

    Private Sub ButtonNext_Click(sender As Object, e As EventArgs) Handles ButtonNext.Click
        ' A teacher and a lesson are required; a room is optional, and an empty room table just
        ' has iNum 0.
        If OrderT.Count = 0 OrElse OrderL.Count = 0 Then
            MessageBox.Show(Me, "先生と科目をそれぞれ一つ以上選んでください", "授業の追加登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        prin.WKintPrnOptTeach = ToTable(OrderT, gintTeach)
        prin.WKintPrnOptRoom = ToTable(OrderR, gintRoom)
        SetLessonsTani(OrderL, CInt(NumTani.Value))
        ' This dialog is hidden while the class step runs modally, then closes with OK whatever
        ' the class step returned.
        Me.Hide()
        frmJClassSEL.Instance.ShowDialog(mdi2020.Instance)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class

''' <summary>
''' 授業の削除。チェックした先生の授業（主の先生がその先生のもの）をまとめて削除する。
''' </summary>
Public Class frmJTeachDSEL
    Inherits frmPickBase
    Private Shared _instance As frmJTeachDSEL
    Public Shared ReadOnly Property Instance As frmJTeachDSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmJTeachDSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New(True)
        Me.Text = "授業の削除（先生の選択）"
        LabelDescription.Text = "授業を削除する先生にチェックをつけてください"
        ButtonOK.Text = "削除"
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillList(gintTeach, Function(i) Trim(Teach(i).strName), Function(i) False)
    End Sub
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        ' With nothing picked it returns True with no prompt, no history entry and no change.
        If p.Count = 0 Then Return True
        ' Cancel on the confirmation returns False before anything is recorded or changed.
        If MessageBox.Show(Me, "チェックした先生の授業を削除します", "授業の削除", MessageBoxButtons.OKCancel) <> DialogResult.OK Then Return False
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ' One history entry (row 0) covers the whole deletion and is taken before any lesson
        ' moves.
        ItteModosi.sItteJ(0)
        ' 後ろから詰める。
        For j As Integer = gintJyugyo To 1 Step -1
            ' Only the main entry's teacher decides; lessons where the picked teacher appears only
            ' in other entries are kept.
            If p.Contains(JUGYO(j).CRLT(0).intT) Then
                gintJyugyo -= 1
                For m As Integer = j To gintJyugyo
                    ' Each shifted lesson is copied through tJYUGYOClones rather than assigned
                    ' directly.
                    JUGYO(m) = tJYUGYOClones(JUGYO(m + 1))
                Next
            End If
        Next
        For j As Integer = 1 To gintJyugyo
            ' intNum is reset to each lesson's new position.
            JUGYO(j).intNum = j
        Next
        gintJNameJJ = gintJyugyo
        ' The lists are rebuilt and every window repainted only after the lessons are compacted
        ' and renumbered.
        Call sJSSETALL(False)
        Call sfrmPaintALL()
        Return True
    End Function
End Class

''' <summary>
''' 授業の時数の変更の 1 段目。科目を選び時数を決めて、クラスを選ぶ frmJTClassSEL に進む。
''' </summary>
Public Class frmJTLessonSEL
    Inherits frmPickBase
    Friend WithEvents LabelTani As New Label
    Friend WithEvents NumTani As New NumericUpDown
    Private Shared _instance As frmJTLessonSEL
    Public Shared ReadOnly Property Instance As frmJTLessonSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmJTLessonSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New(True)
        Me.Text = "授業の時数（科目の選択）"
        LabelDescription.Text = "時数を変える科目にチェックをつけ、時数を指定して［次へ］をクリックしてください"
        ButtonOK.Text = "次へ"
        LabelTani.SetBounds(250, 130, 100, 20) : LabelTani.Text = "時数（週）"
        ' Same range as the hours field in frmJTeachSEL.
        NumTani.SetBounds(250, 152, 60, 24) : NumTani.Minimum = 1 : NumTani.Maximum = Limit_of_TANISU
        Me.Controls.AddRange(New Control() {LabelTani, NumTani})
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillList(gintLesson, Function(i) Trim(Lesson(i).strName), Function(i) False)
        ' Same default as frmJTeachSEL: gintJTANI if positive, otherwise 3, clamped to the allowed
        ' range.
        NumTani.Value = Math.Max(1, Math.Min(Limit_of_TANISU, If(gintJTANI > 0, gintJTANI, 3)))
    End Sub
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        ' With no lesson picked it returns True without opening the class step.
        If p.Count = 0 Then Return True
        ' This writes the lesson table, clears the class table and sets the hours before
        ' frmJTClassSEL opens.
        frmJTeachSEL.SetLessonsTani(p, CInt(NumTani.Value))
        Me.Hide()
        frmJTClassSEL.Instance.ShowDialog(mdi2020.Instance)
        Return True
    End Function
End Class

''' <summary>
''' 試験時間割の監督の先生を選ぶ。選んだ順に prin.WKintPrnOptTeach に入れ、監督を割り当てるクラスを
''' 選ぶ frmTClassSEL に進む。[キャンセル] なら試験時間割の画面に戻る。
''' </summary>
Public Class frmTTeachSEL
    Inherits frmPickBase
    ''' <summary>
    ''' Check order for this dialog's own list, cleared on every load.
    ''' </summary>
    Private order As New List(Of Integer)
    Private Shared _instance As frmTTeachSEL
    Public Shared ReadOnly Property Instance As frmTTeachSEL
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmTTeachSEL
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New(True)
        Me.Text = "試験監督の先生の選択"
        LabelDescription.Text = "試験監督をする先生にチェックをつけてください（チェックした順に割り当てます）"
        ButtonOK.Text = "次へ"
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        order.Clear()
        FillList(gintTeach, Function(i) Trim(Teach(i).strName), Function(i) False)
    End Sub
    ''' <summary>
    ''' Follows the base list's checks, so the order matches the clicks and not the list positions.
    ''' </summary>
    Private Sub ListPick_Order(sender As Object, e As ItemCheckEventArgs) Handles ListPick.ItemCheck
        frmJTeachSEL.TrackOrder(order, e)
    End Sub
    Protected Overrides Function Commit() As Boolean
        ' Unlike the deletion dialog, an empty choice is refused with a message and False.
        If order.Count = 0 Then
            MessageBox.Show(Me, "先生を選んでください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' Built with the same layout as frmJTeachSEL: slot 0 holds the count and slots 1..count
        ' hold the teachers in check order.
        Dim t() As prin.tprnTBL = frmJTeachSEL.ToTable(order, gintTeach)
        ' iJUN は割り当てのときに「前に監督したクラス」として使うので 0 から始める。
        For k As Integer = 1 To order.Count : t(k).iJUN = 0 : Next
        prin.WKintPrnOptTeach = t
        Me.Hide()
        frmTClassSEL.Instance.ShowDialog(mdi2020.Instance)
        Return True
    End Function
End Class
