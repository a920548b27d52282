Option Strict Off
Option Explicit On
Imports System.Drawing.Printing

''' <summary>
''' 時数集計一覧表（gintPrnBANGO 4, 5, 14, 15）に載せる教科を選ぶ。選んだ教科を
''' gintPrnOptLesson に置き、4 と 14 は印刷、5 と 15 はファイルに出力する。
''' </summary>
Friend Class fmdcPrnFrm6
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checkboxes are indexed from 1 to LessonColumnMax and index 0 stays empty, so index i matches
    ''' subject slot i in gintPrnOptLesson and strLname.
    ''' </summary>
    Friend ChkSen() As System.Windows.Forms.CheckBox
    Friend WithEvents pnlList As New System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents cmdAll As New System.Windows.Forms.Button
    Friend WithEvents cmdNone As New System.Windows.Forms.Button
    Friend WithEvents cmdCancel As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.Name = "fmdcPrnFrm6"
        Me.MdiParent = fmdiNenkan
        Me.ClientSize = New Size(420, 320)
        pnlList.SetBounds(8, 8, 404, 264)
        pnlList.AutoScroll = True
        pnlList.BorderStyle = BorderStyle.FixedSingle
        cmdOK.SetBounds(8, 282, 96, 28)
        cmdAll.Text = "全選択" : cmdAll.SetBounds(112, 282, 96, 28)
        cmdNone.Text = "全解除" : cmdNone.SetBounds(216, 282, 96, 28)
        cmdCancel.Text = "キャンセル" : cmdCancel.SetBounds(320, 282, 92, 28)
        Me.Controls.AddRange(New Control() {pnlList, cmdOK, cmdAll, cmdNone, cmdCancel})
    End Sub

    Private Sub fmdcPrnFrm6_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = gstrPrnCapName & "（教科の選択）"
        ' Numbers 5 and 15 write a file, so the button says so. Every other number gets the print
        ' caption.
        cmdOK.Text = If(gintPrnBANGO = 5 OrElse gintPrnBANGO = 15, "ファイル出力", "印刷")
        ' The array is grown only when index LessonColumnMax would not fit. Preserve keeps the
        ' values already there, and SetLessons overwrites each slot from 1 to LessonColumnMax.
        If gintPrnOptLesson Is Nothing OrElse gintPrnOptLesson.Length <= LessonColumnMax Then
            ReDim Preserve gintPrnOptLesson(LessonColumnMax + 1)
        End If
        ' The list is rebuilt on each load and every box starts checked, so earlier choices in
        ' gintPrnOptLesson are not shown again.
        ReDim ChkSen(LessonColumnMax)
        pnlList.Controls.Clear()
        For i As Integer = 1 To LessonColumnMax
            ChkSen(i) = New CheckBox With {.Text = Trim(strLname(i)), .Width = 120, .Checked = True}
            pnlList.Controls.Add(ChkSen(i))
        Next i
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. Comparing sender with cmdAll gives checked for "all" and
    ''' unchecked for "none".
    ''' </summary>
    Private Sub cmdAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAll.Click, cmdNone.Click
        For i As Integer = 1 To LessonColumnMax
            ChkSen(i).Checked = sender Is cmdAll
        Next i
    End Sub

    ''' <summary>チェックを gintPrnOptLesson に移し、選んだ数を返す。</summary>
    Public Function SetLessons() As Short
        Dim n As Short = 0
        ' Every slot is written as 1 or 0, so no choice from an earlier run is left behind.
        For i As Integer = 1 To LessonColumnMax
            If ChkSen(i).Checked Then
                gintPrnOptLesson(i) = 1
                n = n + 1
            Else
                gintPrnOptLesson(i) = 0
            End If
        Next i
        Return n
    End Function

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' With nothing chosen, the form stays open so the user can pick again.
        If SetLessons() = 0 Then
            MsgBox("何も選択されていません。対象のチェックボックスをクリックして選択してください。", MsgBoxStyle.OkOnly, "対象を選択してください")
            Exit Sub
        End If
        If gintPrnBANGO = 4 OrElse gintPrnBANGO = 14 Then
            fmdiNenkan.PrintDialog1.Document = PrnDoc
            ' StandardPrintController prints without the page-progress window of the default
            ' controller.
            fmdiNenkan.PrintDialog1.Document.PrintController = New StandardPrintController
            ' Cancelling the print dialog leaves this form open. The form is closed only once
            ' printing goes ahead.
            If fmdiNenkan.PrintDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
            Me.Close()
            PrnDoc.Print()
        Else
            ' The form closes only when CDLinsatuN returns True. Otherwise it stays open for
            ' another try.
            If CDLinsatuN() Then Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.Close()
        ' Cancel returns to frmSenPrn1 instead of just closing.
        frmSenPrn1.Show()
    End Sub
End Class
