Option Strict Off
Option Explicit On

''' <summary>
''' 選択合同展開ＴＴ授業の名称・略称と時数。入口は gstrSNAME/gstrSNAME1/gstrSNAME2、gintSTANI（時数）、
''' gintSNameSS（授業の番号）、gintSNameSFlg（0 新規、1 名前の変更、8 会議）。
''' [OK] で Sentaku(gintSNameSS) に書き、時数は選択授業一覧の時数の欄を通して変える。
''' </summary>
Public Class frmSName
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three boxes for the name and its two short forms. They are created in New, so they are
    ''' Nothing before the constructor runs.
    ''' </summary>
    Friend txtName(2) As TextBox
    Friend WithEvents NumTani As New NumericUpDown
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Private Shared _instance As frmSName
    ''' <summary>
    ''' One shared dialog, created on first use and created again once the previous one has been
    ''' disposed.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmSName
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSName
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' The layout is built in code. Each name row sits 32 pixels below the previous one (boxes at y
    ''' 10, 42 and 74), with the hour box at 110 and the buttons at 152.
    ''' </summary>
    Public Sub New()
        Me.Text = "選択合同展開ＴＴ授業の名称"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(330, 190)
        Dim caps() As String = {"名称", "略称１", "略称２"}
        For i As Integer = 0 To 2
            Dim lb As New Label With {.Text = caps(i)}
            lb.SetBounds(10, 14 + i * 32, 70, 22)
            txtName(i) = New TextBox
            txtName(i).SetBounds(85, 10 + i * 32, 230, 24)
            Me.Controls.Add(lb) : Me.Controls.Add(txtName(i))
        Next
        Dim lt As New Label With {.Text = "時数"}
        lt.SetBounds(10, 114, 70, 22)
        NumTani.SetBounds(85, 110, 60, 24) : NumTani.Minimum = 1 : NumTani.Maximum = Limit_of_TANISU
        ButtonOK.SetBounds(110, 152, 100, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(215, 152, 100, 28) : ButtonCancel.Text = "キャンセル"
        ' Cancel closes through its DialogResult without running ButtonOK_Click. AcceptButton
        ' routes Enter to ButtonOK_Click.
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = ButtonOK : Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {lt, NumTani, ButtonOK, ButtonCancel})
    End Sub

    Private Sub frmSName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtName(0).Text = gstrSNAME
        txtName(1).Text = gstrSNAME1
        txtName(2).Text = gstrSNAME2
        ' NumericUpDown.Value throws outside Minimum..Maximum, so gintSTANI is clamped first. For
        ' example 0 or a negative count shows as 1, and anything above Limit_of_TANISU shows as
        ' the limit.
        NumTani.Value = Math.Max(1, Math.Min(Limit_of_TANISU, If(gintSTANI > 0, gintSTANI, 1)))
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Dim s As Integer = gintSNameSS
        ' A group number outside 1..gintSJyugyo closes the dialog and writes nothing.
        If s < 1 OrElse s > gintSJyugyo Then Me.Close() : Exit Sub
        If Trim(txtName(0).Text) = "" Then
            MessageBox.Show(Me, "名称を入力してください", "名称の指定")
            txtName(0).Focus()
            Exit Sub
        End If
        gstrSNAME = Trim(txtName(0).Text)
        ' Empty short names fall back in a chain: the first short name takes the full name, and
        ' the second takes the first short name. With only "A" entered, all three become "A".
        gstrSNAME1 = If(Trim(txtName(1).Text) = "", gstrSNAME, Trim(txtName(1).Text))
        gstrSNAME2 = If(Trim(txtName(2).Text) = "", gstrSNAME1, Trim(txtName(2).Text))
        gintSTANI = CInt(NumTani.Value)
        Sentaku(s).strName = gstrSNAME
        Sentaku(s).strName1 = gstrSNAME1
        Sentaku(s).strName2 = gstrSNAME2
        gintUpdateFlg = 1
        Me.DialogResult = DialogResult.OK
        Me.Close()
        ' While the list form is open, an hour change goes through its combos, which handle undo
        ' and the entry rearrangement. If gintSTANI has no item in ComboN, no change is made
        ' there.
        If frmSJyugyo.Instance.Visible Then
            With frmSJyugyo.Instance
                If s < .ComboS.Items.Count Then .ComboS.Items(s) = gstrSNAME
                If Sentaku(s).numMAX <> gintSTANI AndAlso gintSTANI < .ComboN.Items.Count Then
                    ' 時数の変更は一覧の時数の欄の処理（一手戻しと駒の整理）に任せる。
                    .ComboS.SelectedIndex = s
                    .ComboN.SelectedIndex = gintSTANI
                End If
            End With
        ElseIf Sentaku(s).numMAX <> gintSTANI Then
            ' With the list closed, new positions oldmax+1..gintSTANI get intHOPT 30 and their own
            ' number as intJnum and intKnum. Example: 3 to 5 fills entries 4 and 5. When the count
            ' shrinks, the loop does not run and only numMAX changes.
            Dim oldmax As Integer = Sentaku(s).numMAX
            For j As Integer = oldmax + 1 To gintSTANI
                Sentaku(s).intNKJH(j).intHOPT = 30
                Sentaku(s).intNKJH(j).intJnum = j
                Sentaku(s).intNKJH(j).intKnum = j
            Next
            Sentaku(s).numMAX = gintSTANI
        End If
    End Sub
End Class

''' <summary>選択合同展開ＴＴ授業をまとめて削除する。残りは前に詰め、番号の付け替えは呼び出し側（ReNumSJyugyo）。</summary>
Public Class FrmSDelNew
    Inherits frmPickBase
    Private Shared _instance As FrmSDelNew
    Public Shared ReadOnly Property Instance As FrmSDelNew
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New FrmSDelNew
            Return _instance
        End Get
    End Property
    Public Sub New()
        MyBase.New(True)
        Me.Text = "選択合同展開ＴＴ授業の削除"
        LabelDescription.Text = "削除する選択合同展開ＴＴ授業にチェックをつけてください"
        ButtonOK.Text = "削除"
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The predicate passed to FillList is true only for the group currently held in
        ' SelSentaku.
        FillList(gintSJyugyo, Function(i) Trim(Sentaku(i).strName), Function(i) i = SelSentaku)
    End Sub
    ''' <summary>
    ''' Returns True even when nothing is picked. Otherwise the snapshot sItteS(0) is taken before
    ''' anything changes, so undo sees the full list.
    ''' </summary>
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        If p.Count = 0 Then Return True
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteS(0)
        Dim oldCount As Integer = gintSJyugyo
        ' The kept groups go into a separate list first, and no Sentaku slot is written until
        ' every group has been read. Compacting in place would overwrite groups that are still
        ' waiting to be read.
        Dim keep As New List(Of Define2.TblAllJYUGYO)
        For i As Integer = 1 To oldCount
            ' 元の番号は intNum に残る（ReNumSJyugyo が使う）。
            If Not p.Contains(i) Then keep.Add(Sentaku(i).Clones())
        Next
        gintSJyugyo = keep.Count
        ' Example: there are 5 groups and 2 and 4 are picked. Groups 1, 3 and 5 become 1, 2 and 3,
        ' gintSJyugyo becomes 3, and slots 4 and 5 are reset from Sentaku(0) with intNum 0.
        For i As Integer = 1 To oldCount
            If i <= keep.Count Then
                Sentaku(i) = keep(i - 1)
            Else
                Sentaku(i) = Sentaku(0).Clones()
                Sentaku(i).intNum = 0
            End If
        Next
        Return True
    End Function
End Class

''' <summary>
''' 選択合同展開ＴＴ授業を一つ選ぶ。選んだ番号は gintSNO。[移動] として開いたときは、
''' 選択授業一覧で選んでいる行（組み合わせ）を選んだ授業へ移す。
''' </summary>
Public Class frmSSelect
    Inherits frmPickBase
    ''' <summary>
    ''' This aliases ButtonOK. Its caption decides whether Commit only selects a group or also moves
    ''' rows.
    ''' </summary>
    Friend _comSenPrn3_0 As Button
    Private Shared _instance As frmSSelect
    Public Shared ReadOnly Property Instance As frmSSelect
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSSelect
            Return _instance
        End Get
    End Property
    ''' <summary>
    ''' TitleText is the window caption. Setting it has no other effect.
    ''' </summary>
    Public Property TitleText As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property
    Public Sub New()
        MyBase.New(False)
        _comSenPrn3_0 = ButtonOK
        LabelDescription.Height = 60
        ListPick.Top = 72 : ListPick.Height = 338
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' No item is preselected here, unlike in the delete form.
        FillList(gintSJyugyo, Function(i) Trim(Sentaku(i).strName), Function(i) False)
    End Sub
    ''' <summary>組み合わせがない、または時数が 0 の授業は未設定として薄い赤で示す。</summary>
    Private Sub ListPick_DrawHint(sender As Object, e As EventArgs) Handles ListPick.SelectedIndexChanged
        ' The colour applies to the whole list but is judged only by the selected item. ItemNo
        ' turns the list position into a group number, and -1 means nothing is selected.
        Dim k As Integer = ListPick.SelectedIndex
        If k < 0 Then Exit Sub
        Dim s As Integer = ItemNo(k)
        ListPick.BackColor = If(Sentaku(s).intCRLTMAX = 0 OrElse Sentaku(s).numMAX = 0, Color.MistyRose, SystemColors.Window)
    End Sub
    Protected Overrides Function Commit() As Boolean
        Dim p = PickedNos()
        ' Nothing picked returns False. Only the first picked number is used.
        If p.Count = 0 Then Return False
        gintSNO = p(0)
        If _comSenPrn3_0.Text = "移動" Then MoveRows(SelSentaku, gintSNO)
        Return True
    End Function

    ''' <summary>選択授業一覧で選んでいる行（行 i が CRLT(i)）を from から dest の後ろへ移す。</summary>
    Private Sub MoveRows(ByVal from As Integer, ByVal dest As Integer)
        ' The move is skipped for a source outside 1..gintSJyugyo and for a destination equal to
        ' the source.
        If from < 1 OrElse from > gintSJyugyo OrElse dest = from Then Exit Sub
        Dim rows As New List(Of Integer)
        For Each c As DataGridViewCell In frmSJyugyo.Instance.grdSJyu.SelectedCells
            ' Several selected cells can share a row, so rows are de-duplicated. Row 0 and rows
            ' past intCRLTMAX are not combination rows and are ignored.
            If c.RowIndex >= 1 AndAlso c.RowIndex <= Sentaku(from).intCRLTMAX AndAlso Not rows.Contains(c.RowIndex) Then rows.Add(c.RowIndex)
        Next
        If rows.Count = 0 Then Exit Sub
        ' The destination may hold at most 50 rows after the move. Example: 48 rows plus 3 moved
        ' is refused.
        If Sentaku(dest).intCRLTMAX + rows.Count > 50 Then
            MessageBox.Show(Me, "移動先の行が５０を超えるので移動できません", "移動")
            Exit Sub
        End If
        ' Sorting keeps the moved rows in their original order at the destination. It also lets
        ' the removal loop below walk from the highest row down.
        rows.Sort()
        ItteModosi.TesuCNT += 1
        ItteModosi.ItteCount += 1
        gintUpdateFlg = 1
        ItteModosi.sItteS(0)
        For Each r As Integer In rows
            Sentaku(dest).intCRLTMAX += 1
            Sentaku(dest).CRLT(Sentaku(dest).intCRLTMAX) = Sentaku(from).CRLT(r).Clones()
        Next
        ' Rows are removed from the highest first, so the lower indices still in rows stay valid.
        ' Example: remove rows 2 and 4 of 5. Removing 4 shifts 5 down; removing 2 then shifts 3
        ' and 4 down, which leaves 3 rows.
        For k As Integer = rows.Count - 1 To 0 Step -1
            Dim r As Integer = rows(k)
            For m As Integer = r To Sentaku(from).intCRLTMAX - 1
                Sentaku(from).CRLT(m) = Sentaku(from).CRLT(m + 1).Clones()
            Next
            ' The freed last slot is reset from the blank CRLT(0) of Sentaku(0) before the count
            ' drops.
            Sentaku(from).CRLT(Sentaku(from).intCRLTMAX) = Sentaku(0).CRLT(0).Clones()
            Sentaku(from).intCRLTMAX -= 1
        Next
        ' The shared data is rebuilt first and the list form refreshed after, once both groups
        ' have their final rows.
        Call sJSSETALL(False)
        frmSJyugyo.Instance.SentakuCHG()
    End Sub
End Class
