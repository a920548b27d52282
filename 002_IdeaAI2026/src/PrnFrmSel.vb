Option Strict Off
Option Explicit On

''' <summary>
''' Small selection dialog shared by PrnFrm3, PrnFrm4, PrnFrm6 and PrnFrm12: one checked list per
''' kind of item, the print/output button (gstrComCapName), all/none and cancel. OK hands the
''' checked items to the print tables and runs CDLinsatu, as PrnFrm1/2/5 do.
''' </summary>
Public Class PrnFrmSel
    Inherits System.Windows.Forms.Form

    Protected Lists As New List(Of CheckedListBox)
    Protected WithEvents ComOK As New Button
    Protected WithEvents ComCancel As New Button
    Protected WithEvents ComAll As New Button
    Protected WithEvents ComNone As New Button
    Private closetype As Integer = 2

    Public Sub New()
        MyBase.New()
        Me.Name = "fmdc" & Me.GetType().Name
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(200, 120)
    End Sub

    ''' <summary>Adds one list of the items 1 to count: the name of item i and whether it is checked.</summary>
    Protected Sub AddList(title As String, count As Integer, name As Func(Of Integer, String), isChecked As Func(Of Integer, Boolean))
        Dim lbl As New Label With {.Text = title, .AutoSize = True, .Left = 8 + Lists.Count * 210, .Top = 8}
        Dim lst As New CheckedListBox With {.Left = lbl.Left, .Top = 28, .Width = 200, .Height = 320, .CheckOnClick = True}
        For i As Integer = 1 To count
            lst.Items.Add(Trim(name(i)), isChecked(i))
        Next
        Me.Controls.Add(lbl)
        Me.Controls.Add(lst)
        Lists.Add(lst)
    End Sub

    ''' <summary>A dialog shown again (ShowDialog keeps it) builds its lists anew in Load and closes as cancelled unless OK is pressed.</summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        Controls.Clear()
        Lists.Clear()
        closetype = 2
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>Builds the buttons below the lists; called from Load after the lists.</summary>
    Protected Sub LayoutButtons()
        Dim y As Integer = If(Lists.Count = 0, 40, 356)
        Dim w As Integer = Math.Max(Lists.Count, 1) * 210 + 8
        If Lists.Count = 0 Then
            Me.Controls.Add(New Label With {.Text = gstrPrnCapName, .AutoSize = True, .Left = 8, .Top = 12})
            w = Math.Max(w, 330)
        End If
        ComOK.Text = gstrComCapName
        ComCancel.Text = "キャンセル"
        ComAll.Text = "全て選択"
        ComNone.Text = "全て解除"
        Dim bs() As Button = {ComOK, ComAll, ComNone, ComCancel}
        For i As Integer = 0 To bs.Length - 1
            bs(i).SetBounds(8 + i * 80, y, 76, 26)
            bs(i).Visible = (Lists.Count > 0) OrElse bs(i) Is ComOK OrElse bs(i) Is ComCancel
            Me.Controls.Add(bs(i))
        Next
        Me.ClientSize = New Size(Math.Max(w, 336), y + 34)
        Me.Text = gstrPrnCapName
        Me.AcceptButton = ComOK
        Me.CancelButton = ComCancel
    End Sub

    ''' <summary>Checked 1-based indexes of list n.</summary>
    Protected Function Checked(n As Integer) As List(Of Integer)
        Dim r As New List(Of Integer)
        For Each i As Integer In Lists(n).CheckedIndices
            r.Add(i + 1)
        Next
        Return r
    End Function

    ''' <summary>Writes the selection into the print tables.</summary>
    Protected Overridable Sub ApplySelection()
    End Sub

    ''' <summary>Fills a print table: slot k holds the k-th chosen item, slot 0 the count.</summary>
    Friend Shared Sub FillWK(ByRef opt() As tprnTBL, ByRef wk() As tprnTBL, count As Integer, chosen As List(Of Integer))
        ReDim Preserve opt(count + 1)
        ReDim wk(count + 1)
        For i As Integer = 1 To count
            opt(i).FLG = 0
            opt(i).iJUN = 0
        Next
        For k As Integer = 1 To chosen.Count
            opt(chosen(k - 1)).FLG = 1
            opt(chosen(k - 1)).iJUN = k
            wk(k) = opt(chosen(k - 1)).Clones
            wk(k).iNum = chosen(k - 1)
        Next
        wk(0).iNum = chosen.Count
    End Sub

    Private Sub ComOK_Click(sender As Object, e As EventArgs) Handles ComOK.Click
        If Lists.Count > 0 AndAlso Lists.TrueForAll(Function(l) l.CheckedIndices.Count = 0) Then
            MessageBox.Show(Me, "何も選択されていません。印刷対象のチェックボックスをクリックして選択してください。", "印刷対象を選択してください", MessageBoxButtons.OK)
            Exit Sub
        End If
        ApplySelection()
        closetype = 1
        Me.Close()
    End Sub

    Private Sub ComCancel_Click(sender As Object, e As EventArgs) Handles ComCancel.Click
        closetype = 2
        Me.Close()
    End Sub

    Private Sub ComAll_Click(sender As Object, e As EventArgs) Handles ComAll.Click, ComNone.Click
        For Each l As CheckedListBox In Lists
            For i As Integer = 0 To l.Items.Count - 1
                l.SetItemChecked(i, sender Is ComAll)
            Next
        Next
    End Sub

    Private Sub PrnFrmSel_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If closetype = 1 Then
            ' As in PrnFrm1/2/5: the dialog is gone before the pages or files are made.
            Call CDLinsatu()
        ElseIf gintFileflg = 0 Then
            PrnSet.Instance.Show()
        Else
            PrnSet1.Instance.Show()
        End If
    End Sub
End Class
