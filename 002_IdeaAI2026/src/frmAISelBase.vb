Option Strict Off
Option Explicit On

''' <summary>
''' 指定作成の選択ダイアログの共通部分（frmAIL 教科、frmAIC クラス、frmAIR 教室、frmSChoicee 選択授業）。
''' チェックした項目の FLG を 1 にし、(0).iNum に選んだ数を入れる。キャンセルでは (0).iNum = 0。
''' </summary>
Public Class frmAISelBase
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstSel As System.Windows.Forms.CheckedListBox
    Friend WithEvents comNext As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents comAll As System.Windows.Forms.Button
    Friend WithEvents comClear As System.Windows.Forms.Button

    ''' <summary>
    ''' 「次へ」で選択を確かめたときだけ 1。閉じるボタンや Esc はキャンセル(2)
    ''' </summary>
    Private closetype As Integer = 2

    ''' <summary>
    ''' 選ぶもの（クラス・教科・教室）。空でなければ、何も選ばなかったときの説明に全部を選ぶ案内を添える
    ''' </summary>
    Private ReadOnly itemKind As String = ""

    ''' <summary>
    ''' Builds the layout shared by every selection dialog. Subclasses go through New(what) so that
    ''' itemKind and the title are set.
    ''' </summary>
    Public Sub New()
        lstSel = New System.Windows.Forms.CheckedListBox()
        comNext = New System.Windows.Forms.Button()
        comCancel = New System.Windows.Forms.Button()
        comAll = New System.Windows.Forms.Button()
        comClear = New System.Windows.Forms.Button()
        SuspendLayout()
        lstSel.CheckOnClick = True
        ' MultiColumn with a fixed ColumnWidth lays the entries out in 140-pixel columns, so a
        ' long list scrolls sideways instead of down.
        lstSel.MultiColumn = True
        lstSel.ColumnWidth = 140
        lstSel.SetBounds(8, 8, 584, 300)
        lstSel.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        comNext.Text = "次へ"
        comCancel.Text = "ｷｬﾝｾﾙ"
        comAll.Text = "全選択"
        comClear.Text = "全解除"
        Dim x As Integer = 8
        ' Places the four buttons in one row 108 pixels apart, at x = 8, 116, 224 and 332, each
        ' 100 wide at y 316.
        For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {comNext, comCancel, comAll, comClear}
            b.SetBounds(x, 316, 100, 30)
            b.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            x += 108
        Next
        ClientSize = New System.Drawing.Size(600, 354)
        Controls.AddRange(New System.Windows.Forms.Control() {lstSel, comNext, comCancel, comAll, comClear})
        ' Enter acts as 次へ. Esc clicks comCancel, which sets closetype to 2.
        AcceptButton = comNext
        CancelButton = comCancel
        FormBorderStyle = FormBorderStyle.Sizable
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' what（クラス・教科・教室）を選ぶダイアログ。題は「what選択」
    ''' </summary>
    Protected Sub New(ByVal what As String)
        Me.New()
        itemKind = what
        Text = what & "選択"
    End Sub

    ''' <summary>選択を書く表（prin.gintSEL... や gintPrnOptSen）</summary>
    Friend Overridable Property SelArray As prin.tprnTBL()
        Get
            ' The base returns Nothing. VisibleChanged then builds a local table that this empty
            ' setter drops, and FormClosing writes nothing.
            Return Nothing
        End Get
        Set(value As prin.tprnTBL())
        End Set
    End Property

    ''' <summary>項目の数（1から）</summary>
    Protected Overridable ReadOnly Property ItemCount As Integer
        Get
            ' With zero items the list stays empty, so 次へ can never get past the empty-selection
            ' check.
            Return 0
        End Get
    End Property

    Protected Overridable Function ItemName(ByVal i As Integer) As String
        Return CStr(i)
    End Function

    ''' <summary>授業で使われている項目だけ選べる</summary>
    Protected Overridable Function ItemUsed(ByVal i As Integer) As Boolean
        Return True
    End Function

    ''' <summary>何も選ばずに「次へ」を押したときの説明</summary>
    Protected Overridable ReadOnly Property NoneMessage As String
        Get
            Dim strMes As String = "何も選択されていません。対象のチェックボックスをクリックして選択してください。"
            ' For itemKind クラス the added paragraph reads クラスを指定しないときは、全クラスにチェックをつけてください.
            If itemKind <> "" Then strMes &= vbCrLf & vbCrLf & itemKind & "を指定しないときは、全" & itemKind & "にチェックをつけてください。"
            Return strMes
        End Get
    End Property

    ''' <summary>
    ''' 番号 i が授業（JUGYO の CRLT(0)、選択授業の CRLT(1..)）で使われているか。
    ''' part は組のどの番号を見るか（クラス intC、教科 intL、教室 intR）
    ''' </summary>
    Friend Shared Function UsedInJugyo(ByVal i As Integer, ByVal part As Func(Of Define2.tblCRLT, Integer)) As Boolean
        ' Single lessons are checked through slot 0 of CRLT, and selection lessons through slots 1
        ' to intCRLTMAX. The search stops at the first match, so every entry is scanned only for
        ' an unused item.
        For j As Integer = 1 To gintJyugyo
            If part(JUGYO(j).CRLT(0)) = i Then Return True
        Next
        For j As Integer = 1 To gintSJyugyo
            For k As Integer = 1 To Sentaku(j).intCRLTMAX
                If part(Sentaku(j).CRLT(k)) = i Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' 開くたびに（同じインスタンスを ShowDialog し直しても）表を読み直す
    ''' </summary>
    Private Sub frmAISelBase_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' The handler also runs when the form hides, and only showing reloads. Resetting closetype
        ' makes a reopened dialog count as cancelled until 次へ succeeds again.
        If Not Visible Then Exit Sub
        closetype = 2
        Dim wkAR As prin.tprnTBL() = SelArray
        ' The table needs indices 0..ItemCount. ReDim Preserve keeps the existing FLG values and
        ' adds zeroed entries. For example, 30 items and a 20-slot table give 32 slots (0..31).
        ' The grown array is handed back through SelArray.
        If wkAR Is Nothing OrElse wkAR.Length < ItemCount + 1 Then
            ReDim Preserve wkAR(ItemCount + 1)
            SelArray = wkAR
        End If
        lstSel.BeginUpdate()
        lstSel.Items.Clear()
        For i As Integer = 1 To ItemCount
            ' List index i-1 stands for item i. An item starts checked only if it is used and its
            ' FLG is positive. Unused items get the （授業なし） suffix and start unchecked.
            lstSel.Items.Add(Trim(ItemName(i)) & If(ItemUsed(i), "", "（授業なし）"), ItemUsed(i) AndAlso wkAR(i).FLG > 0)
        Next
        lstSel.EndUpdate()
    End Sub

    Private Sub lstSel_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstSel.ItemCheck
        ' Cancels a check on an unused item by keeping its current state. Unchecking is always
        ' allowed. SetItemChecked also raises ItemCheck, so the all-select button is held to the
        ' same rule.
        If e.NewValue = CheckState.Checked AndAlso Not ItemUsed(e.Index + 1) Then e.NewValue = e.CurrentValue
    End Sub

    Private Sub comNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comNext.Click
        ' Blocks 次へ when nothing is checked, so a confirmed close always writes an iNum of at
        ' least 1.
        If lstSel.CheckedIndices.Count = 0 Then
            MessageBox.Show(Me, NoneMessage, "対象を選択してください")
            Exit Sub
        End If
        closetype = 1
        Close()
    End Sub

    Private Sub comCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comCancel.Click
        closetype = 2
        Close()
    End Sub

    Private Sub comAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comAll.Click
        For i As Integer = 0 To lstSel.Items.Count - 1
            If ItemUsed(i + 1) Then lstSel.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub comClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comClear.Click
        For i As Integer = 0 To lstSel.Items.Count - 1
            lstSel.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub frmAISelBase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This also runs for the window's close box, where closetype is still 2. Cancelling sets
        ' only iNum to 0 and leaves the FLG values as they were, so callers must test (0).iNum
        ' before reading any flags.
        Dim wkAR As prin.tprnTBL() = SelArray
        If wkAR Is Nothing Then Exit Sub
        If closetype = 2 Then
            wkAR(0).iNum = 0
        Else
            Dim intCnt As Integer = 0
            ' Math.Min writes only the items that are both in the list and in the data range.
            ' Example: 3 checked out of 10 gives FLG 1 on those three, FLG 0 on the other seven,
            ' and iNum 3.
            For i As Integer = 1 To Math.Min(ItemCount, lstSel.Items.Count)
                If lstSel.GetItemChecked(i - 1) Then
                    wkAR(i).FLG = 1
                    intCnt += 1
                Else
                    wkAR(i).FLG = 0
                End If
            Next
            wkAR(0).iNum = intCnt
        End If
    End Sub
End Class
