' Declares the controls and private state of a Windows Forms window, with designer-style setup.
' The constructor builds the controls, then attaches the form as an MDI child of the shared
' mdi2020 window and shows that parent. Dispose releases the designer component container before
' handing off to the base form.
Imports IdeaAI2026.Define

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmsinki
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Text4 As REMOVEcrlfTextBox
    Public WithEvents Text3 As REMOVEcrlfTextBox
    Public WithEvents _Command2_2 As System.Windows.Forms.Button
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents _Picture2_57 As System.Windows.Forms.PictureBox
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_9 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_17 As System.Windows.Forms.PictureBox
    Public WithEvents _Label2_9 As System.Windows.Forms.Label
    Public WithEvents _Label2_4 As System.Windows.Forms.Label
    Public WithEvents _Label2_5 As System.Windows.Forms.Label
    Public WithEvents _Label2_6 As System.Windows.Forms.Label
    Public WithEvents _Label2_7 As System.Windows.Forms.Label
    Public WithEvents _Label2_8 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents CheckObi As System.Windows.Forms.CheckBox
    Public WithEvents _Text2_0 As REMOVEcrlfTextBox
    Friend WithEvents BtnLHR As System.Windows.Forms.Button

    Private modeFLG As Integer
    Private ActivRow As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so pstrDay has 15 slots (0 to 14) and pstrHour has 17 slots
    ''' (0 to 16).
    ''' </summary>
    Private pstrDay(14) As String
    Private pstrHour(16) As String
    ''' <summary>
    ''' Field initializers run after MyBase.New and before InitializeComponent, so this table exists
    ''' before any control is created.
    ''' </summary>
    Private pintKihon As Define.tbl1416 = New Define.tbl1416(True)
    Private itteBAK As Integer
    Private sFin As Boolean = False
    Private intworkDay As Integer
    Private intworkHour As Integer
    Private shouldClear As Boolean = False
    Private bol_Gakkoumei_KeyPressed As Boolean = False
    ''' <summary>
    ''' Shared, so one value is held for the whole class rather than per form object.
    ''' </summary>
    Private Shared _instance As frmsinki

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Set after InitializeComponent, so the form's controls already exist when it becomes a
        ' child of the parent window.
        MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so components is released only then;
        ' the base form is disposed in both cases.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
