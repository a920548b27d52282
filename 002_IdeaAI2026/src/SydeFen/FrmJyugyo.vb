Option Strict Off
Option Explicit On

Imports IdeaAI2026
Namespace Global.SydeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _lblK_0 As System.Windows.Forms.Label
    Public WithEvents _lblK_1 As System.Windows.Forms.Label
    Public WithEvents _lblT_0 As System.Windows.Forms.Label
    Public WithEvents _lblC_0 As System.Windows.Forms.Label
    Public WithEvents _lblT_1 As System.Windows.Forms.Label
    Public WithEvents _lblC_1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents PicY As System.Windows.Forms.PictureBox
    Friend WithEvents PicJ As System.Windows.Forms.PictureBox
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Picture3 As System.Windows.Forms.PictureBox
    Friend WithEvents _Command3_4 As System.Windows.Forms.Button
    Friend WithEvents _Command3_1 As System.Windows.Forms.Button
    Friend WithEvents _Command3_3 As System.Windows.Forms.Button
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextName As REMOVEcrlfTextBox
    Friend WithEvents ComboN As System.Windows.Forms.ComboBox
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents comboT As System.Windows.Forms.ComboBox
    Friend WithEvents comboR As System.Windows.Forms.ComboBox
    Friend WithEvents comboL As System.Windows.Forms.ComboBox
    Friend WithEvents comboC As System.Windows.Forms.ComboBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' No array is created by these declarations, so each control array is Nothing until it is
    ''' assigned. Indexing one before then throws a NullReferenceException.
    ''' </summary>
    Public Command3() As System.Windows.Forms.Button
    Public Command4() As System.Windows.Forms.Button
    Public lblC() As System.Windows.Forms.Label
    Public lblK() As System.Windows.Forms.Label
    Public lblT() As System.Windows.Forms.Label
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents _Command4_2 As System.Windows.Forms.Button
    Friend WithEvents _Command4_1 As System.Windows.Forms.Button
    Friend WithEvents _Command4_0 As System.Windows.Forms.Button
    Friend WithEvents grdJyu As DBDataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents JyuNum As DataGridViewTextBoxColumn
    Friend WithEvents JyuID As DataGridViewTextBoxColumn
    Friend WithEvents JyuTeaName As DataGridViewTextBoxColumn
    Friend WithEvents JyuLesName As DataGridViewTextBoxColumn
    Friend WithEvents JyuClaName As DataGridViewTextBoxColumn
    Friend WithEvents JyuRomName As DataGridViewTextBoxColumn
    Friend WithEvents JyuTanISu As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The 1 in this column name is a full-width digit, unlike the other column names. Any
    ''' reference to this column must use that exact character.
    ''' </summary>
    Friend WithEvents TanIValues１ As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues2 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues3 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues4 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues5 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues6 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues7 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues8 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues9 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues10 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues11 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues12 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues13 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues14 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues15 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues16 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues17 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues18 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues19 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues20 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues21 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues22 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues23 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues24 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues25 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues26 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues27 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues28 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues29 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues30 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues31 As DataGridViewTextBoxColumn
    Friend WithEvents TanIValues32 As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Being Shared, this one reference is common to all frmJyugyo objects. While it is set, the
    ''' form it points to cannot be garbage-collected, even after the window closes.
    ''' </summary>
    Private Shared _instance As frmJyugyo

    Dim iJYUCount As Integer
    Dim JCNO As Integer
    Dim JNO As Integer
    Dim DwnFlg As Integer
    Dim pYY As Single
    Dim pXX As Single
    Dim GrdFlg As Integer
    Dim TxX As Integer
    Dim TyY As Integer
    Dim TxSize As Single
    Dim TySize As Single
    Dim iSerch As Integer
    Dim CCHGFlg0 As Integer
    Dim RCHGFlg0 As Integer
    Dim LCHGFlg0 As Integer
    Dim TCHGFlg0 As Integer
    Dim MouseFlg As Integer
    Dim sFin As Boolean = False
    Dim bakR As Integer
    Dim bakC As Integer
    Dim COLI As Integer
    Dim COLSEL As Integer
    Dim ROWI As Integer
    Dim ROWSEL As Integer

    ' 現在マウスオーバー中のコントロール
    Private currentMouseOverControl As Control

    ''' <summary>
    ''' The debugger steps over this constructor because it is marked as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' Setting MdiParent requires mdi2020.Instance to be an MDI container, or Windows Forms
        ' throws an ArgumentException. Every construction also shows the main window as a side
        ' effect.
        Me.MdiParent = mdi2020.Instance
        ' The parent is shown here so that this child window has a visible container to appear in
        ' once it is shown.
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call. Managed components are released only
        ' in that case, never during finalization.
        If Disposing Then
            ' The components container may be Nothing when no component needs it, so it is checked
            ' before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run on both paths, because it releases the window handle and the
        ' child controls.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
