' Designer half of a Windows Forms form. On construction it becomes an MDI child of the shared
' mdi2020 window and shows that window. It declares the form's buttons, radio buttons, check
' boxes, group boxes, timer and layout panels. It also keeps public and private fields for drawing
' coordinates, counters, flags and clipboard positions, which the form's other code shares.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTenav2
   Inherits System.Windows.Forms.Form

   <System.Diagnostics.DebuggerNonUserCode()> _
   Public Sub New()
       InitializeComponent()
       ' MdiParent is set after InitializeComponent, so the controls exist before the form is
       ' attached. Setting it raises an ArgumentException if mdi2020.Instance is not an MDI
       ' container.
       MdiParent = mdi2020.Instance
       ' An MDI child is only visible inside a visible parent, so the parent is shown whenever one
       ' of these forms is created.
       mdi2020.Instance.Show()
   End Sub

   'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
       ' disposing is True only when Dispose is called from code, not from the finalizer, so the
       ' designer's components are released only then.
       If disposing Then
           If Not (components Is Nothing) Then
               components.Dispose()
           End If
       End If
       ' The base call runs in both cases, so the window handle and child controls are always
       ' released.
       MyBase.Dispose(disposing)
   End Sub

   'Windows フォーム デザイナーで必要です。
   Private components As System.ComponentModel.IContainer

   ''' <summary>
   ''' Without WithEvents, no Handles clause can bind to ToolTip1; only the controls declared
   ''' WithEvents can.
   ''' </summary>
   Public ToolTip1 As System.Windows.Forms.ToolTip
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
   Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
   Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
   Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
   Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
   Public WithEvents Frame2 As System.Windows.Forms.GroupBox
   Public WithEvents Timer1 As System.Windows.Forms.Timer
   Public WithEvents Command7 As System.Windows.Forms.Button
   Public WithEvents _Command2_1 As System.Windows.Forms.Button
   Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
   Friend WithEvents _Com1_0 As System.Windows.Forms.Button
   Friend WithEvents _Command1_0 As System.Windows.Forms.Button
   Friend WithEvents _Command1_1 As System.Windows.Forms.Button
   ''' <summary>
   ''' These arrays are not WithEvents, so their elements' events must be wired with AddHandler
   ''' rather than Handles clauses. Each stays Nothing until an array is assigned.
   ''' </summary>
   Public Option1 As System.Windows.Forms.RadioButton()
   Public Option2 As System.Windows.Forms.RadioButton()
   Public Option4 As System.Windows.Forms.RadioButton()
   Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
   Friend WithEvents Panel1 As System.Windows.Forms.Panel

   Public Mshift As Integer
   Public jYdiff As Single
   Public iXdiff As Single
   Public Xdiff As Single     '前回と変化する移動量(X)
   Public Ydiff As Single     '前回と変化する移動量(Y)
   Public P1FS As Single      'P1フォントサイズ
   Public Yend As Integer     '描画終了座標
   Public Xstart As Integer   '描画開始座標
   Public Xend As Integer     '描画終了座標
   Public Ystart As Integer   '描画開始座標
   Public Yon As Integer      'On Offflg
   Public Xon As Integer      'On Offflg
   Public aida As Integer     'ループカウント
   Public iLcnt As Integer    'ｶｳﾝﾀ
   Public XMAX As Integer     'X座標の最大値
   Public YMAX As Integer     'Y座標の最大値
   Public Nstart As Integer   '名前表開始位置
   Public Hiritu As Integer   '当初化比率
   Public iNokoriDisp As Integer '使いません

   ''' <summary>
   ''' Starts as the default arrow cursor, which gives a known value to restore after a temporary
   ''' cursor change.
   ''' </summary>
   Private Pic1DGI As Cursor = Cursors.Default  'ｶｰｿﾙ

   ''' <summary>
   ''' An upper bound of 8 gives nine slots, indexed 0 to 8; an index of 9 throws
   ''' IndexOutOfRangeException.
   ''' </summary>
   Private iCTN() As Integer = New Integer(8) {}  'クリップボードの頭の位置
   Private iYOKOFLG As Integer   'iYOKOflg<>0の時 Vbar Hbar 障害物チェックも！
   Private SFin As Boolean = False
   Private iSizeSEL As Integer    '1=イスA・B 2=Ｆ席 7=XXxXX 9=■
   Private sAA As String   '201408 ADD アイコン名称
   ''' <summary>
   ''' Int16 limits the value to -32768..32767, and it starts at 0.
   ''' </summary>
   Private IntDRAGMOVE As Int16 = 0
   'オペレーション
   Private curOptLesx As Integer    '消すべきオブジェクトの開始X
   Private curOptLesy As Integer    '消すべきオブジェクトの開始Y
   Private curOptLesxM As Integer    '消すべきオブジェクトの終点X
   Private curOptLesyM As Integer    '消すべきオブジェクトの終点Y
   Private curOptLesxMS As Integer    '消すべきオブジェクトの開始X
   Private curOptLesyMS As Integer    '消すべきオブジェクトの開始Y
   Private SplitFlg As Boolean = False
   Private curOptLesxN As Integer    '消すべきオブジェクトの開始X
   Private curNokMX As Single ' Now       solidでないポイントの個　curNokMX　現在の位置。
   Private curNokMY As Single ' Now       solidでないポイントの個　curNokMY　現在の位置。
   Private DispIcn As Bitmap
   Private NewIcn As Icon
   Private GRPICN As Graphics
   Private AnnNo As Integer   '名前番号
   Private AnnNo2 As Integer   '名前番号
   Private iTT As Integer       '汎用添え字
   Private iRR_Renamed As Integer       '汎用添え字
   Private iCC As Integer       '汎用添え字
   Private iLL As Integer       '汎用添え字
   Private iSJ As Integer       '汎用添え字
   Private SCCount As Integer       '汎用添え字
   Private iJJ As Integer       '汎用添え字
   Private iSS As Integer       '汎用添え字
   Private SCflg As Integer   'Pic1_complete 初回に文字をスキップする　
   Private BSFLG As Boolean      '線分中    0=開始前 1=終点をセット

   ''' <summary>
   ''' Two-dimensional array that stays Nothing until it is allocated with ReDim or New.
   ''' </summary>
   Private vRoomNo(,) As Integer        '一応（とりあえず、取り込み） 2020.4.15
   Private IntDateOfGstrDay As Integer = 0   ' GSTRの描画

   Private HeaderOfGx As Integer
   Private HeaderOFGy As Integer

   ' 呼び出し元で指定されたオプションを示す内部変数
   Friend iOption As Integer  ' 呼び出し元で指定されたオプションを示す内部変数
   ''' <summary>
   ''' Shared, so a single reference exists for the class rather than one per open form.
   ''' </summary>
   Private Shared _instance As frmTenav2
   ''' <summary>
   ''' Starts False; as a Boolean it can record only whether a press happened, not which button was
   ''' pressed.
   ''' </summary>
   Private mouseDowned As Boolean

End Class
