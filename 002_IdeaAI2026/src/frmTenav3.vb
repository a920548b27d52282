' Declares the designer-generated half of an MDI child form: its buttons, check boxes, radio
' buttons, scroll bars, picture boxes and layout panels, plus many form-level fields. The
' constructor builds the controls first and then attaches the form to the shared parent returned
' by mdi2020.Instance, which it also shows. Dispose releases the designer's component container
' before handing cleanup to the base form.
Option Strict Off
Option Explicit On
Imports System.Management
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTenav3
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' This runs after InitializeComponent so the controls already exist when the form becomes
        ' a child window. In WinForms the object assigned to MdiParent must be an MDI container
        ' form, or the assignment throws.
        Me.MdiParent = mdi2020.Instance
        ' Because of this call, constructing this form also makes the parent window visible, even
        ' if the caller never shows the parent itself.
        mdi2020.Instance.Show()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call (Disposing is True),
        ' never during finalization, and only when the designer created a container.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form cleanup runs on both paths, whatever the value of Disposing.
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents _Option4_12 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_10 As System.Windows.Forms.RadioButton
    Public WithEvents _Option4_7 As System.Windows.Forms.RadioButton
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents PictIcon2 As System.Windows.Forms.PictureBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents _Command2_1 As System.Windows.Forms.Button
    Public WithEvents _Command2_0 As System.Windows.Forms.Button
    Public WithEvents _Com1_0 As System.Windows.Forms.Button
    Public WithEvents Pic1 As System.Windows.Forms.PictureBox
    Public WithEvents Vbar As System.Windows.Forms.VScrollBar
    Public WithEvents Hbar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' These control arrays are declared without WithEvents and without bounds, so each stays
    ''' Nothing until an array is assigned to it.
    ''' </summary>
    Public Check1() As System.Windows.Forms.CheckBox
    Public Command1() As System.Windows.Forms.Button
    Public Command2() As System.Windows.Forms.Button
    Public Option4() As System.Windows.Forms.RadioButton
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ComboB_Shitei As System.Windows.Forms.ComboBox
    Public WithEvents ButtonSetShitei As System.Windows.Forms.Button
    Public WithEvents ButtonEditCurrentShitei As System.Windows.Forms.Button
#End Region

    Public Mshift As Integer
    Public Xend As Integer
    Public Xstart As Integer
    Public Xon As Integer
    Public Yend As Integer
    Public Ystart As Integer
    Public Yon As Integer
    Public iXdiff As Single
    Public jYdiff As Single
    Public Xdiff As Single
    Public Ydiff As Single
    Public aida As Integer

    Public iLcnt As Integer
    Public XMAX As Integer
    Public YMAX As Integer
    Public Nstart As Integer
    Public Hiritu As Integer
    Public iNokoriDisp As Integer ''未使用
    ''' <summary>
    ''' This cursor field starts as the standard arrow cursor, Cursors.Default.
    ''' </summary>
    Dim Pic1DGI As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default
    ''' <summary>
    ''' In VB the declared bound is the upper index, so this work array holds nine elements, indexes
    ''' 0 through 8.
    ''' </summary>
    Dim iCTN(8) As Integer ''作業用

    Dim iYOKOFLG As Integer '未使用

    Dim DispIcn As System.Drawing.Bitmap '未使用

    Private NewIcn As System.Drawing.Icon

    Dim SplitFlg As Boolean = False
    Dim P1FS As Single
    Dim IntDRAGMOVE As Short = 0

    Dim iSizeSEL As Integer
    Dim sAA As String   'for Edit and

    Dim curOptLesx As Integer   '未使用
    Dim curOptLesy As Integer	'未使用
    Dim curOptLesxM As Integer	'未使用
    Dim curOptLesyM As Integer	'未使用
    Dim curOptLesxMS As Integer	'未使用
    Dim curOptLesyMS As Integer	'未使用
    Dim curOptLesxN As Integer	'未使用
    Dim curNokMX As Single	'未使用
    Dim curNokMY As Single	'未使用
    Dim AnnNo As Integer
    Dim AnnNo2 As Integer
    Dim iTT As Integer
    Dim iRR_Renamed As Integer
    Dim iCC As Integer
    Dim iLL As Integer
    Dim iSJ As Integer
    Dim SCCount As Integer
    Dim iJJ As Integer
    Dim iSS As Integer
    Dim SCflg As Integer
    Dim BSFLG As Boolean

    Dim sFin As Boolean = False
    ''' <summary>
    ''' This two-dimensional array has no bounds, so it stays Nothing until it is ReDim'd or
    ''' assigned, and any access before then fails.
    ''' </summary>
    Dim vRoomNo(,) As Integer

    Dim IntDateOfGstrDay As Integer = 0
    Dim HeaderOfGx As Integer
    Dim HeaderOFGy As Integer

    ''' <summary>
    ''' This array also starts as Nothing. Its element count is kept in Tenav3tblVICnt, so that
    ''' count must be updated whenever the array is replaced.
    ''' </summary>
    Friend Tenav3tblVI() As TENAOSI.TenaTBL
    Dim Tenav3tblVICnt As Integer
    Public IndexOfShitei As Integer
    Public TitleText As String = ""
    Dim mouseDowned As Boolean
End Class
