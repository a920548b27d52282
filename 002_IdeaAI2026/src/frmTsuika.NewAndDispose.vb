' Partial form that, when constructed, becomes a child window of the shared mdi2020 instance and
' shows that parent; on disposal it releases its component container before the base form. It also
' declares its controls (buttons, a checkbox, a timer, a tooltip, a tab control with four tab
' pages and four DBDataGridView grids), two fixed light colors and a public flag.
Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent runs first so the controls exist before the form is attached to its
        ' parent.
        MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。

    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents BtnReplace As System.Windows.Forms.Button
    Public WithEvents gyoTsuika As System.Windows.Forms.Button
    Public WithEvents setTabs As System.Windows.Forms.TabControl
    Public WithEvents TabPage1 As TabPage
    Public WithEvents DGVclass As DBDataGridView
    Public WithEvents TabPage2 As TabPage
    Public WithEvents DGVroom As DBDataGridView
    Public WithEvents TabPage3 As TabPage
    Public WithEvents DGVLesson As DBDataGridView
    Public WithEvents TabPage4 As TabPage
    Public WithEvents DGVteach As DBDataGridView
    Public WithEvents BtnAllClear As Button
    Public WithEvents ChkCurrent As CheckBox
    Public WithEvents BtnReLoad As Button
    Public WithEvents CancelB As Button

    Private datacontainsColor As Color = Color.FromArgb(&HF1, &HFF, &HF2)
    Private datapartColor As Color = Color.FromArgb(&HF7, &HF2, &HFF)
    Public SFin As Boolean = False
End Class
