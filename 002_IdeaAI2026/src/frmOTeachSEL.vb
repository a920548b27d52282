Option Strict Off
Option Explicit On

''' <summary>
''' 授業の組み合わせ（クラス・教室・科目・先生）の編集。入口は sjCRLT（編集する組み合わせの写し）と
''' sjEditFlg（iSJFlg 0 = 授業 JUGYO(iJJ)、1 = 選択授業 Sentaku(iSS) の iJJ 行）。
''' [OK] で元の組み合わせに書き戻す（一手戻しは呼び出し側が記録済み）。
''' </summary>
Public Class frmOTeachSEL
    Inherits frmCRLTComboBase

    Private Shared _instance As frmOTeachSEL
    Public Shared ReadOnly Property Instance As frmOTeachSEL
        Get
            ' The instance is created lazily and recreated after disposal.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmOTeachSEL
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New("授業の編集")
    End Sub

    ''' <summary>添字 0 は「なし」、1 からは番号。</summary>
    Private Shared Sub FillCombo(ByVal c As ComboBox, ByVal n As Integer, ByVal getName As Func(Of Integer, String), ByVal sel As Integer)
        c.Items.Clear()
        c.Items.Add("（なし）")
        For i As Integer = 1 To n : c.Items.Add(getName(i)) : Next
        c.SelectedIndex = If(sel >= 0 AndAlso sel <= n, sel, 0)
    End Sub

    Private Sub frmOTeachSEL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' cmb(0) to cmb(3) are class, room, subject and teacher, in the order the base class
        ' labels them.
        FillCombo(cmb(0), gintClass, Function(i) Trim(Class_Renamed(i).strName), sjCRLT.intC)
        FillCombo(cmb(1), gintRoom, Function(i) Trim(Room(i).strName), sjCRLT.intR)
        FillCombo(cmb(2), gintLesson, Function(i) Trim(Lesson(i).strName), sjCRLT.intL)
        FillCombo(cmb(3), gintTeach, Function(i) Trim(Teach(i).strName), sjCRLT.intT)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Because of the "none" item at 0, the selected index is written back unchanged as the
        ' code, and "none" becomes 0.
        sjCRLT.intC = cmb(0).SelectedIndex
        sjCRLT.intR = cmb(1).SelectedIndex
        sjCRLT.intL = cmb(2).SelectedIndex
        sjCRLT.intT = cmb(3).SelectedIndex
        If sjEditFlg.iSJFlg = 0 Then
            ' An ordinary lesson uses only CRLT(0), while a Sentaku entry takes row iJJ. An index
            ' out of range skips the write, but the dialog still marks the data updated and closes
            ' with OK.
            If sjEditFlg.iJJ >= 1 AndAlso sjEditFlg.iJJ <= gintJyugyo Then JUGYO(sjEditFlg.iJJ).CRLT(0) = sjCRLT.Clones()
        Else
            If sjEditFlg.iSS >= 1 AndAlso sjEditFlg.iSS <= gintSJyugyo Then Sentaku(sjEditFlg.iSS).CRLT(sjEditFlg.iJJ) = sjCRLT.Clones()
        End If
        gintUpdateFlg = 1
        ' iSJFlg is put back to 0 after every OK.
        sjEditFlg.iSJFlg = 0
        Call sJSSETALL(False)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class

''' <summary>
''' 時間割の上で選んだ駒（TENAOSI.TeDDS）のクラス・教室・科目・先生の書き換え。変えた項目ごとに
''' sJchange（授業）または sSchange（選択授業の TeDDS.JNO の行）で書き換え、駒を置き直す。
''' </summary>
Public Class frmKMKakikae
    Inherits frmCRLTComboBase

    Public Sub New()
        MyBase.New("駒の書き換え")
    End Sub

    ''' <summary>
    ''' Unlike the lesson editor, this list has no "none" entry, so the index is code - 1. Code 3
    ''' selects index 2, and a code outside 1 to n selects nothing (-1).
    ''' </summary>
    Private Shared Sub FillCombo(ByVal c As ComboBox, ByVal n As Integer, ByVal getName As Func(Of Integer, String), ByVal sel As Integer)
        c.Items.Clear()
        For i As Integer = 1 To n : c.Items.Add(getName(i)) : Next
        c.SelectedIndex = If(sel >= 1 AndAlso sel <= n, sel - 1, -1)
    End Sub

    Private Sub frmKMKakikae_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillCombo(cmb(0), gintClass, Function(i) Trim(Class_Renamed(i).strName), TENAOSI.TeDDS.sCC)
        FillCombo(cmb(1), gintRoom, Function(i) Trim(Room(i).strName), TENAOSI.TeDDS.sRR)
        FillCombo(cmb(2), gintLesson, Function(i) Trim(Lesson(i).strName), TENAOSI.TeDDS.sLL)
        FillCombo(cmb(3), gintTeach, Function(i) Trim(Teach(i).strName), TENAOSI.TeDDS.sTT)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Dim d As TENAOSI.TenaDDS = TENAOSI.TeDDS
        Dim olds() As Integer = {d.sCC, d.sRR, d.sLL, d.sTT}
        Dim changed As Boolean = False
        For i As Integer = 0 To 3
            ' A combo left with nothing selected (-1) never counts as a change.
            If cmb(i).SelectedIndex >= 0 AndAlso cmb(i).SelectedIndex + 1 <> olds(i) Then changed = True
        Next
        If changed Then
            ' The undo counters rise once for the whole edit, and the lesson is snapshotted before
            ' any field is rewritten.
            ItteModosi.TesuCNT += 1
            ItteModosi.ItteCount += 1
            gintUpdateFlg = 1
            ' sSJ 1 marks an ordinary lesson, which is saved with sItteJ; otherwise the Sentaku
            ' entry is saved with sItteS.
            If d.sSJ = 1 Then ItteModosi.sItteJ(d.sJJ) Else ItteModosi.sItteS(d.sJJ)
            For i As Integer = 0 To 3
                Dim nw As Integer = cmb(i).SelectedIndex + 1
                If cmb(i).SelectedIndex < 0 OrElse nw = olds(i) Then Continue For
                ' The field code is i + 1, following the combo order: 1 class, 2 room, 3 subject,
                ' 4 teacher.
                Dim jj As Integer = d.sJJ, code As Integer = i + 1, so As Integer = olds(i)
                If d.sSJ = 1 Then
                    TENAOSI.sJchange(jj, code, so, nw)
                Else
                    TENAOSI.sSchange(jj, code, so, nw, d.JNO)
                End If
            Next
            ' The refresh runs only when something changed, but the dialog returns OK either way.
            Call sJSSETALL(False)
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class

''' <summary>クラス・教室・科目・先生の四つのコンボ cmb(0..3) と [OK]・[キャンセル] を並べたダイアログの共通部分。</summary>
Public Class frmCRLTComboBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The bound 3 gives four combos, indices 0 to 3.
    ''' </summary>
    Friend cmb(3) As ComboBox
    Friend WithEvents ButtonOK As New Button
    Friend WithEvents ButtonCancel As New Button

    Public Sub New(ByVal title As String)
        Me.Text = title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(330, 190)
        Dim caps() As String = {"クラス", "教室", "科目", "先生"}
        For i As Integer = 0 To 3
            Dim lb As New Label With {.Text = caps(i)}
            ' Rows are 32 pixels apart. Each label sits 4 pixels lower than its combo so the text
            ' lines up.
            lb.SetBounds(10, 14 + i * 32, 60, 22)
            cmb(i) = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
            cmb(i).SetBounds(75, 10 + i * 32, 240, 24)
            Me.Controls.Add(lb) : Me.Controls.Add(cmb(i))
        Next
        ButtonOK.SetBounds(110, 152, 100, 28) : ButtonOK.Text = "OK"
        ButtonCancel.SetBounds(215, 152, 100, 28) : ButtonCancel.Text = "キャンセル"
        ' Cancel closes through its DialogResult alone, while OK has none, so the derived forms'
        ' ButtonOK_Click must set the result and close. The Enter key presses OK.
        ButtonCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = ButtonOK : Me.CancelButton = ButtonCancel
        Me.Controls.AddRange(New Control() {ButtonOK, ButtonCancel})
    End Sub
End Class
