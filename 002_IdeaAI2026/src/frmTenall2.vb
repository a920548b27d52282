' Partial form that the constructor attaches as an MDI child of mdi2020.Instance, showing that
' parent window as it does so. Dispose releases the designer's component container before handing
' off to the base form. The remaining fields hold form-wide state: scroll bars and a timer, range
' and scaling values, cursors, fonts and icons, two thread references, counters and flags, and
' arrays of radio buttons.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' InitializeComponent runs first so the child's controls exist before it is attached to
        ' the shared parent, and the parent is then shown so the child has a visible MDI
        ' container.
        Me.MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call. On the finalizer path, with
        ' Disposing False, only the base class cleanup runs.
        If Disposing Then
            ' The container stays Nothing when the designer created no components, so this check
            ' avoids a null call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Vbar As System.Windows.Forms.VScrollBar
    Public WithEvents Hbar As System.Windows.Forms.HScrollBar
#End Region

    Private Shared _instance As frmTenall2

    Public NokoricountForPaintPic3 As Integer = 0
    Dim pk1font As Font
    Public Xend, Xstart, Xon, Yend, Ystart, Yon As Integer
    Public iXdiff, Xdiff, jYdiff, Ydiff As Single
    Public aida As Single

    Dim StrY As Single

    Dim MThread As System.Threading.Thread
    Public iLcnt As Integer
    Public XMAX, YMAX, Nstart, Hiritu, iNokoriDisp As Integer
    Public NewLargeChange As Integer

    Dim Pic1DGI As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default
    Dim Pic1MSI As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default

    Public Pic3DGI As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default

    ''' <summary>
    ''' VB array bounds are inclusive, so iCTN holds nine elements, indexed 0 through 8.
    ''' </summary>
    Dim iCTN(8) As Integer
    Dim iYOKOFLG As Integer
    Dim sFin As Boolean = False
    Dim iSizeSEL As Integer
    Dim sAA As String
    Public Timer1Thr As System.Threading.Thread

    Dim curOptLesx, curOptLesy, curOptLesxM, curOptLesyM, curOptLesxMS, curOptLesyMS As Integer
    Dim IntDRAGMOVE As Short = 0
    Dim DispIcn As System.Drawing.Bitmap
    Dim NewIcn As System.Drawing.Icon
    Dim GRPICN As System.Drawing.Graphics
    Dim Painted As Boolean = True
    Dim curOptLesxN As Integer
    Dim curNokMX, curNokMY As Single

    Public TimerP As Boolean
    Public BolAccept As Boolean = False

    Dim AnnNo, AnnNo2 As Integer
    Dim SplitFlg As Boolean = False

    Dim iTT As Integer

    Dim iRR_Renamed As Integer
    Dim iCC As Integer
    Dim iLL As Integer
    Dim iSJ As Integer

    Dim SCCount As Integer
    Dim iJJ As Integer
    Dim iSS As Integer
    Dim SCflg As Integer
    Dim BSFG As Boolean

    Dim IntDateOfGstrDay As Integer = 0
    Dim HeaderOfGx, HeaderOFGy As Integer
    Friend iOption As Integer
    Dim wkimemode As System.Windows.Forms.ImeMode

    Dim P1FS As Single = 0.1
    ''' <summary>
    ''' This two-dimensional array has no storage here and stays Nothing until it is sized or
    ''' assigned.
    ''' </summary>
    Dim vRoomNo(,) As Integer
    ''' <summary>
    ''' These radio button arrays also start as Nothing until they are assigned.
    ''' </summary>
    Public Option1() As System.Windows.Forms.RadioButton
    Public Option2() As System.Windows.Forms.RadioButton
    Public Option3() As System.Windows.Forms.RadioButton
    Public Option4() As System.Windows.Forms.RadioButton
    Dim mouseDowned As Boolean

End Class
