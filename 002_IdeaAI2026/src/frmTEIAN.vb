' Declares one part of a partial Windows Forms form class: the designer-managed controls, several
' arrays for grouping controls, and private state fields read by code in the class's other parts.
' The constructor builds the controls through InitializeComponent. Dispose releases the components
' container before handing off to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a control to one attaches any handler with a
    ''' Handles clause for it. Because they are Public, code outside the form can replace them.
    ''' </summary>
    Public WithEvents _Command7_4 As System.Windows.Forms.Button
    Public WithEvents _Command7_5 As System.Windows.Forms.Button
    Public WithEvents _Command7_3 As System.Windows.Forms.Button
    Public WithEvents _Command7_2 As System.Windows.Forms.Button
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents _Command5_2 As System.Windows.Forms.Button
    Public WithEvents _Command6_2 As System.Windows.Forms.Button
    Public WithEvents _Frame1_2 As System.Windows.Forms.GroupBox
    Public WithEvents _Command5_1 As System.Windows.Forms.Button
    Public WithEvents _Command6_1 As System.Windows.Forms.Button
    Public WithEvents _Frame1_1 As System.Windows.Forms.GroupBox
    Public WithEvents _Command6_0 As System.Windows.Forms.Button
    Public WithEvents _Command5_0 As System.Windows.Forms.Button
    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Picture2 As System.Windows.Forms.PictureBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents _Label1_8 As System.Windows.Forms.Label
    Public WithEvents _Label1_14 As System.Windows.Forms.Label
    Public WithEvents _Label1_13 As System.Windows.Forms.Label
    Public WithEvents lblTEIAN As System.Windows.Forms.Label
    Public WithEvents _Label1_12 As System.Windows.Forms.Label
    Public WithEvents _Label1_11 As System.Windows.Forms.Label
    Public WithEvents _Label1_10 As System.Windows.Forms.Label
    Public WithEvents _Label1_9 As System.Windows.Forms.Label
    Friend WithEvents _Label1_7 As System.Windows.Forms.Label
    Friend WithEvents _Label1_6 As System.Windows.Forms.Label
    Friend WithEvents _Label1_5 As System.Windows.Forms.Label
    Friend WithEvents _Label1_4 As System.Windows.Forms.Label
    Friend WithEvents _Label1_3 As System.Windows.Forms.Label
    Friend WithEvents _Label1_2 As System.Windows.Forms.Label
    Friend WithEvents _Label1_1 As System.Windows.Forms.Label
    Friend WithEvents _Label1_0 As System.Windows.Forms.Label
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until code assigns them, and
    ''' indexing them before that throws.
    ''' </summary>
    Public Command5() As System.Windows.Forms.Button
    Public Command6() As System.Windows.Forms.Button
    Public Command7() As System.Windows.Forms.Button
    Public Frame1() As System.Windows.Forms.GroupBox
    Public Label1() As System.Windows.Forms.Label
    Friend WithEvents LabelRT As System.Windows.Forms.Label
    Friend WithEvents LabelRL As System.Windows.Forms.Label
    Friend WithEvents LabelRR As System.Windows.Forms.Label
    Friend WithEvents LabelRC As System.Windows.Forms.Label

    Dim AnnNo As Integer
    Dim AnnNo2 As Integer
    Dim fonSZ As Single, fonSZW As Single
    Dim DwnFlg As Integer
    Dim pX As Single, pY As Single
    Dim pXX As Single, pYY As Single
    Dim selNO As Integer
    Dim selDD As Integer
    Dim selHH As Integer
    Dim selMO As Integer
    Dim selANN As Integer
    Dim selAnnE As Integer
    Dim selMAX As Integer
    ''' <summary>
    ''' VB sizes arrays by upper bound, so (3) gives four elements, indices 0 through 3, in each of
    ''' these arrays.
    ''' </summary>
    Dim M1selDD(3) As Integer
    Dim M1selHH(3) As Integer
    Dim M1selNO(3) As Integer
    Dim M1selMO(3) As Integer
    ''' <summary>
    ''' Each of these fields starts in a known state on every new instance: False, False and an
    ''' empty string.
    ''' </summary>
    Dim busy As Boolean = False   ' for SQLite 2014.4.23
    Dim sFin As Boolean = False   ' for SQLite 2014.4.23
    Dim MESSTR As String = ""   ' for SQLite 2014.4.23
    Dim CallFromP2 As Boolean = False   ' 2014.5.9
    Dim bringfrontform As System.Windows.Forms.Form
    ''' <summary>
    ''' Shared means a single slot for the whole type, not one per form; it starts as Nothing.
    ''' </summary>
    Private Shared _instance As frmTEIAN

    ''' <summary>
    ''' InitializeComponent has to run first, because every control field above stays Nothing until
    ''' it does.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. Managed components are released only
        ' then, never from the finalizer path.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both paths, so the Form's own cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub
End Class
