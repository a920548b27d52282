Option Strict Off
Option Explicit On

''' <summary>
''' 印刷とファイル出力の選択。選んだ項目で gintPrnBANGO と gstrPrnCapName を決め、カレンダーは
''' 右の一覧で選んだ月（gintPrnOptTeach(1..12)、prnCALENDER が読む）を印刷し、クラスの項目は
''' fmdcPrnFrm2、先生の項目は TeacherPrintForm で対象を選ぶ。
''' </summary>
Friend Class frmSenPrn1
    Inherits System.Windows.Forms.Form

    ''' <summary>項目の番号（gintPrnBANGO）と表示名</summary>
    Private Shared ReadOnly ItemBango() As Short = {1, 2, 4, 14, 12, 3, 5, 15, 13}
    ''' <summary>
    ''' ItemName and ItemBango run in parallel: entry i of each describes the same item, and every
    ''' loop over 0 To 8 assumes both hold exactly nine entries in the same order.
    ''' </summary>
    Private Shared ReadOnly ItemName() As String = {
        "カレンダーの印刷", "クラスの授業実績の印刷", "時数集計一覧表の印刷", "時数集計一覧表(偏差)の印刷",
        "先生の授業実績の印刷", "クラスの時数のファイル出力", "時数集計一覧表のファイル出力",
        "時数集計一覧表(偏差)のファイル出力", "先生の時数のファイル出力"}
    Friend optItem(8) As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents cmdSettei As New System.Windows.Forms.Button
    Friend WithEvents cmdClose As New System.Windows.Forms.Button
    ''' <summary>カレンダーを印刷する月（gstrNENGETU(1..12)）</summary>
    Friend WithEvents lstMonth As New System.Windows.Forms.CheckedListBox

    Public Sub New()
        MyBase.New()
        Me.Name = "frmSenPrn1"
        Me.Text = "印刷・ファイル出力"
        Me.MdiParent = fmdiNenkan
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        ' The height fits nine rows of 24 pixels plus the button row: 24 * 9 + 56 = 272.
        Me.ClientSize = New Size(450, 24 * 9 + 56)
        lstMonth.SetBounds(320, 8, 120, 24 * 9)
        lstMonth.CheckOnClick = True
        Me.Controls.Add(lstMonth)
        For i As Integer = 0 To 8
            optItem(i) = New RadioButton With {.Text = ItemName(i), .Left = 12, .Top = 8 + 24 * i, .Width = 300, .Tag = ItemBango(i)}
            Me.Controls.Add(optItem(i))
        Next i
        ' Item 0 is only a default; Load moves the check to the item whose number equals
        ' gintPrnBANGO, if there is one.
        optItem(0).Checked = True
        cmdOK.Text = "実行" : cmdOK.SetBounds(12, 24 * 9 + 16, 96, 28)
        cmdSettei.Text = "印刷設定" : cmdSettei.SetBounds(116, 24 * 9 + 16, 96, 28)
        cmdClose.Text = "閉じる" : cmdClose.SetBounds(220, 24 * 9 + 16, 96, 28)
        Me.Controls.AddRange(New Control() {cmdOK, cmdSettei, cmdClose})
    End Sub

    Private Sub frmSenPrn1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lstMonth.Items.Clear()
        For i As Integer = 1 To 12
            ' Every month starts checked and the list is rebuilt on each Load, so months unchecked
            ' earlier are checked again.
            lstMonth.Items.Add(gstrNENGETU(i), True)
        Next i
        For i As Integer = 0 To 8
            If ItemBango(i) = gintPrnBANGO Then optItem(i).Checked = True
        Next i
    End Sub

    ''' <summary>選んだ項目の番号を gintPrnBANGO に、表示名を gstrPrnCapName に、対象選択の実行ボタンの
    ''' 文字を gstrPrnCapSTR に置く。</summary>
    Public Sub SelectItem(ByVal intBango As Short)
        gintPrnBANGO = intBango
        Select Case intBango
            ' These four numbers are the file-output items in ItemName; all other numbers print.
            Case 3, 5, 13, 15
                gstrPrnCapSTR = "ファイル出力"
            Case Else
                gstrPrnCapSTR = "印刷"
        End Select
        ' An intBango found in no item leaves gstrPrnCapName unchanged, and this loop checks no
        ' button.
        For i As Integer = 0 To 8
            If ItemBango(i) = intBango Then
                gstrPrnCapName = ItemName(i)
                optItem(i).Checked = True
            End If
        Next i
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        For i As Integer = 0 To 8
            ' Only one radio button can be checked, so SelectItem runs once and refreshes the
            ' three globals before the branch below reads gintPrnBANGO.
            If optItem(i).Checked Then SelectItem(ItemBango(i))
        Next i
        ' ReDim Preserve sizes each array to its count + 2 entries and keeps the existing values,
        ' so indices 1 to the count are there for the form shown next.
        ReDim Preserve gintPrnOptClass(ClassCount + 1)
        ReDim Preserve gintPrnOptTeach(TeacherCount + 1)
        ReDim Preserve gintPrnOptLesson(LessonColumnMax + 1)
        Select Case gintPrnBANGO
            Case 1
                ' カレンダー：選んだ月を置き、印刷ダイアログのあと fmdiNenkan.PrintDocument1 で印刷する
                If gintPrnOptTeach.Length <= 12 Then ReDim Preserve gintPrnOptTeach(12)
                ' List position i - 1 sets month i to 1 when checked, else 0; the resize just
                ' above makes sure index 12 exists even when TeacherCount is small.
                For i As Integer = 1 To 12
                    gintPrnOptTeach(i) = If(lstMonth.GetItemChecked(i - 1), 1, 0)
                Next i
                Me.Hide()
                fmdiNenkan.PrintDialog1.Document = PrnDoc
                If fmdiNenkan.PrintDialog1.ShowDialog() = DialogResult.OK Then
                    PrnDoc.Print()
                Else
                    ' On cancel the form comes back; after printing it stays hidden.
                    Me.Show()
                End If
            Case 2, 3, 4, 5, 14, 15
                Me.Hide()
                fmdcPrnFrm2.Show()
            Case 12, 13
                Me.Hide()
                TeacherPrintForm.Show()
        End Select
    End Sub

    Private Sub cmdSettei_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSettei.Click
        Me.Hide()
        ' This form stays hidden while the settings form is open.
        fmdcPrnSettei.Show()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
