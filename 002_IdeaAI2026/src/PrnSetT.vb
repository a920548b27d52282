Option Strict Off
Option Explicit On

''' <summary>
''' Comment line of the printed pages (印刷設定, コメント): gintCMTFlg and gstrCMT, which the page
''' printers draw under the table. Opened from PrnSet; the preview there is redrawn on OK.
''' </summary>
Public Class PrnSetT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by Instance and replaced after disposal, so reopening the window runs Load again and
    ''' shows the current global values.
    ''' </summary>
    Private Shared _instance As PrnSetT
    Private WithEvents ChkCMT As New CheckBox With {.Text = "コメントを印刷する", .AutoSize = True, .Left = 12, .Top = 12}
    Private WithEvents TextCMT As New REMOVEcrlfTextBox With {.Left = 12, .Top = 40, .Width = 360}
    Private WithEvents ComOK As New Button With {.Text = "Ｏ Ｋ", .Left = 12, .Top = 72, .Width = 90, .Height = 28}
    Private WithEvents ComCancel As New Button With {.Text = "キャンセル", .Left = 110, .Top = 72, .Width = 90, .Height = 28}

    Public Shared ReadOnly Property Instance As PrnSetT
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New PrnSetT
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Me.Text = "コメントの設定"
        Me.MdiParent = mdi2020.Instance
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Controls.AddRange(New Control() {ChkCMT, TextCMT, ComOK, ComCancel})
        Me.ClientSize = New Size(384, 110)
    End Sub

    Private Sub PrnSetT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only a stored 1 counts as on; any other value shows as unchecked and is saved back as 0
        ' after OK.
        ChkCMT.Checked = (gintCMTFlg = 1)
        TextCMT.Text = gstrCMT
    End Sub

    Private Sub ComOK_Click(sender As Object, e As EventArgs) Handles ComOK.Click
        gintCMTFlg = If(ChkCMT.Checked, 1, 0)
        gstrCMT = TextCMT.Text
        ' The section name ends in gstrPrtReg, so each print profile keeps its own comment flag
        ' and text.
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CMTFlg", CStr(gintCMTFlg))
        SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "CMTTEXT", gstrCMT)
        ' The globals are set before the redraw below, so the preview draws the new comment.
        Me.Close()
        ' IsDisposed is checked before Visible, so a print-settings window that has already been
        ' closed is left alone.
        If Not PrnSet.Instance.IsDisposed AndAlso PrnSet.Instance.Visible Then
            PrnSet.Instance.PicPreView_Paint(PrnSet.Instance.PicPreview)
            PrnSet.Instance.PicPreview.InvalidatePreview()
        End If
    End Sub

    ''' <summary>
    ''' The globals stay unchanged, and the next Load shows them again, so whatever was typed here
    ''' is discarded.
    ''' </summary>
    Private Sub ComCancel_Click(sender As Object, e As EventArgs) Handles ComCancel.Click
        Me.Close()
    End Sub
End Class
