' Wires up frmOption as a Windows Forms form: the constructor builds the designer controls,
' attaches the form as an MDI child of mdi2020.Instance and shows that parent window. Dispose
' releases the designer's component container before the base form cleans up. The public
' WithEvents fields hold the form's controls, so event handlers elsewhere in the class can attach
' to them with Handles clauses.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic

Partial Public Class frmOption
	Inherits System.Windows.Forms.Form

    Dim sFin As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so every control field is populated before the form is
    ''' attached to its parent. Setting MdiParent raises an exception if the parent form is not an
    ''' MDI container.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        'MDI　子のフォーム処理
        Me.MdiParent = mdi2020.Instance
        ' The parent is shown so that this child appears inside a visible container window when it
        ' is displayed.
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call. On the finalizer path it is False,
        ' and managed components must not be touched.
        If Disposing Then
            ' The components container may be Nothing, so it is checked before being disposed.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's window handle and child controls are
        ' released either way.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Each control field is assigned by InitializeComponent. WithEvents lets handlers bind to it
    ''' through Handles, and Public lets other code read or change control state directly.
    ''' </summary>
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents ComboL As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Picture5 As System.Windows.Forms.Panel
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Picture3_1 As System.Windows.Forms.Panel
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Picture3_0 As System.Windows.Forms.Panel
    Public WithEvents CheckNoTndm As System.Windows.Forms.CheckBox
    Public WithEvents CheckNIDOSEN As System.Windows.Forms.CheckBox
    Public WithEvents CheckNIDOJS As System.Windows.Forms.CheckBox
    Public WithEvents CheckABC As System.Windows.Forms.CheckBox
    Public WithEvents CommandABC As System.Windows.Forms.Button
    Public WithEvents CheckNIDO As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents CheckSMASK As System.Windows.Forms.CheckBox
    Public WithEvents CheckMASKT As System.Windows.Forms.CheckBox
    Public WithEvents CommandMASKT As System.Windows.Forms.Button
    Public WithEvents CheckMASK As System.Windows.Forms.CheckBox
    Public WithEvents CommandMASK As System.Windows.Forms.Button
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents CheckCLREN As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Several text inputs use the project's REMOVEcrlfTextBox type instead of the standard
    ''' TextBox.
    ''' </summary>
    Public WithEvents Text1JKN As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents CheckRENBRK As System.Windows.Forms.CheckBox
    Public WithEvents CheckJIKAN As System.Windows.Forms.CheckBox
    Public WithEvents TextDAY As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents CheckREN As System.Windows.Forms.CheckBox
    Public WithEvents TextRen As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents CheckGOZEN As System.Windows.Forms.CheckBox
    Public WithEvents CheckNARABI As System.Windows.Forms.CheckBox
    Public WithEvents Check1JKin As System.Windows.Forms.CheckBox
    Public WithEvents Check1Jikan As System.Windows.Forms.CheckBox
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents CheckNIDOBI As System.Windows.Forms.CheckBox
    Public WithEvents CheckObi As System.Windows.Forms.CheckBox
    Public WithEvents TextObi As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents TextTRY As IdeaAI2026.REMOVEcrlfTextBox
End Class
