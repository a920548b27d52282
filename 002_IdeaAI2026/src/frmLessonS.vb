' Partial form class that declares the form's controls and its per-instance fields. The
' constructor builds the controls, then attaches the form as an MDI child of the form returned by
' mdi2020.Instance and shows that parent. Dispose releases the designer's component container
' before the base form cleans up.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLessonS
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The six _OptGaku_ radio buttons are separate fields numbered 6 down to 1, not an array, so
    ''' code must refer to each one by name.
    ''' </summary>
    Public WithEvents _OptGaku_6 As System.Windows.Forms.RadioButton
    Public WithEvents _OptGaku_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OptGaku_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OptGaku_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptGaku_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptGaku_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2PDEach As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextB_2PD_N As REMOVEcrlfTextBox
    Friend WithEvents RadioB_2PD_Any As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_2PD_N As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Per-instance state for this form; Integer and Single fields start at 0 until code assigns
    ''' them.
    ''' </summary>
    Dim lNO As Integer
    Dim iMBDown As Integer
    Dim fonSZ As Single
    Dim fonSZW As Single
    Dim Lockflg As Integer
    Dim DwnFlg As Integer
    Dim JyuFLG As Integer

    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single ''PageX
    Dim pYY As Single ''PageY

    Dim optGflg As Integer

    ''' <summary>
    ''' Starts as False for each new instance of the form.
    ''' </summary>
    Dim sFin As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base form is constructed first, then InitializeComponent creates the controls, so
        ' they exist before the form is attached to its parent.
        MyBase.New()
        InitializeComponent()
        ' Makes this form an MDI child, so it is shown and clipped inside the parent's client
        ' area.
        MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
    End Sub

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, so the components container is
        ' released only on that path.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths, whether or not Disposing is True.
        MyBase.Dispose(Disposing)
    End Sub
End Class
