Option Strict Off
Option Explicit On

''' <summary>
''' 印刷のプレビュー。mdi2020 の pdPrinter の全ページを描き（gintMAXPage に頁数）、[前頁]・[次頁] で
''' gintViewPage の頁を見せる。[印刷]（PrnSet の[印刷]、gintPrnChoice = 1 からはすぐ）は CDLinsatu の印刷へ進む。
''' </summary>
Public Class frmPreView
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The preview control gets its document in Load, after sINSATU has prepared it.
    ''' </summary>
    Friend WithEvents PicPreview As New PrintPreviewControl
    Friend WithEvents ButtonPrev As New Button
    Friend WithEvents ButtonNext As New Button
    Friend WithEvents ButtonClose As New Button
    Friend WithEvents ButtonPrint As New Button
    Friend WithEvents LabelPage As New Label

    ''' <summary>
    ''' There is one shared window. Once it has been disposed, the property creates a new one, so
    ''' callers never get a disposed form back.
    ''' </summary>
    Private Shared _instance As frmPreView
    Public Shared ReadOnly Property Instance As frmPreView
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmPreView
            Return _instance
        End Get
    End Property

    Public Sub New()
        Me.Text = "印刷プレビュー"
        Me.ClientSize = New Size(700, 560)
        Me.StartPosition = FormStartPosition.CenterParent
        ButtonPrev.SetBounds(4, 4, 70, 26) : ButtonPrev.Text = "前頁"
        ButtonNext.SetBounds(78, 4, 70, 26) : ButtonNext.Text = "次頁"
        LabelPage.SetBounds(156, 9, 120, 20)
        ButtonClose.SetBounds(624, 4, 70, 26) : ButtonClose.Text = "閉じる"
        ButtonClose.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ButtonPrint.SetBounds(550, 4, 70, 26) : ButtonPrint.Text = "印刷" : ButtonPrint.Anchor = ButtonClose.Anchor
        ' The preview fills the area below the 34 px button strip and grows with the window. Print
        ' and Close are anchored top-right, so they stay at the right edge when the window is
        ' resized.
        PicPreview.SetBounds(0, 34, 700, 526)
        PicPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PicPreview.AutoZoom = True
        Me.Controls.AddRange(New Control() {ButtonPrev, ButtonNext, LabelPage, ButtonPrint, ButtonClose, PicPreview})
    End Sub

    ''' <summary>
    ''' This keeps gintViewPage between 1 and gintMAXPage and turns it into the zero-based
    ''' StartPage. Example: gintMAXPage 3 and gintViewPage 5 give page 3, StartPage 2, the label "
    ''' 3/3 頁" and Next disabled. If gintMAXPage is 0, the upper clamp is skipped, the label shows 1
    ''' as the total and Next stays disabled.
    ''' </summary>
    Private Sub ShowPage()
        If gintViewPage <= 0 Then gintViewPage = 1
        If gintMAXPage > 0 AndAlso gintViewPage > gintMAXPage Then gintViewPage = gintMAXPage
        PicPreview.StartPage = gintViewPage - 1
        LabelPage.Text = " " & gintViewPage & "/" & Math.Max(1, gintMAXPage) & " 頁"
        ButtonPrev.Enabled = gintViewPage > 1
        ButtonNext.Enabled = gintViewPage < gintMAXPage
    End Sub

    Private Sub frmPreView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sINSATU(gintViewPage)   '全ページを描いて gintMAXPage を数え、PreviewPrintController を置く（PrnSet のものを外す）
        PicPreview.Document = mdi2020.Instance.pdPrinter
        ShowPage()
        ' BeginInvoke delays the print click until Load has returned, so the Close in
        ' ButtonPrint_Click does not run inside Load.
        If gintPrnChoice = 1 Then BeginInvoke(New EventHandler(AddressOf ButtonPrint_Click), Me, EventArgs.Empty)   'PrnSet の[印刷]から
    End Sub
    Private Sub ButtonPrint_Click(sender As Object, e As EventArgs) Handles ButtonPrint.Click
        Me.Close()   'プレビューを閉じてから印刷（CDLinsatu は印刷のあと PrnSet を開く）
        GBolPrinter = True
        CDLinsatu()
    End Sub
    Private Sub ButtonPrev_Click(sender As Object, e As EventArgs) Handles ButtonPrev.Click
        ' There is no bound check here. The disabled buttons and the clamp in ShowPage keep
        ' gintViewPage within the page range.
        gintViewPage -= 1 : ShowPage()
    End Sub
    Private Sub ButtonNext_Click(sender As Object, e As EventArgs) Handles ButtonNext.Click
        gintViewPage += 1 : ShowPage()
    End Sub
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
