' Designer-generated partial part of the frmRoomS Windows Form. It declares the form's controls
' and some per-instance state fields, and it disposes the designer component container. Its
' constructor builds the controls and attaches the form as a child of the window returned by
' mdi2020.Instance, which it then shows. Option Strict Off permits late binding and implicit
' narrowing conversions throughout the class.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRoomS
    Inherits System.Windows.Forms.Form

    'イニシャライザ
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base Form is constructed first, then InitializeComponent creates the controls, so
        ' MdiParent is assigned only after the child's controls exist.
        MyBase.New()

        InitializeComponent()
        '呼び出しの後で行う初期化
        Me.MdiParent = mdi2020.Instance
        ' The same Instance object is made the parent and then shown, so creating this form also
        ' displays the container window. Assigning MdiParent to a form that is not an MDI
        ' container makes WinForms throw ArgumentException.
        mdi2020.Instance.Show()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the managed component container
        ' is released on that path and skipped during finalization.
        If Disposing Then
            ' The check stops a NullReferenceException when the component container was never
            ' created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own window resources are always
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these fields. Public controls can be
    ''' reached from other classes, while the Friend ones below are visible only inside this
    ''' assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents PicJ As System.Windows.Forms.PictureBox
    Public WithEvents PicY As System.Windows.Forms.PictureBox
    Public WithEvents _Command7_3 As System.Windows.Forms.Button
    Public WithEvents _Command7_4 As System.Windows.Forms.Button
    Public WithEvents _Command7_5 As System.Windows.Forms.Button
    Public WithEvents _Command7_6 As System.Windows.Forms.Button
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents _Command3_0 As System.Windows.Forms.Button
    Public WithEvents _Command3_1 As System.Windows.Forms.Button
    Public WithEvents _Picture2_1 As System.Windows.Forms.PictureBox
    Public WithEvents _Picture2_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents _Label1_3 As System.Windows.Forms.Label
    Friend WithEvents _Label1_0 As System.Windows.Forms.Label
    Friend WithEvents _Label1_1 As System.Windows.Forms.Label
    Friend WithEvents _Label1_2 As System.Windows.Forms.Label
    Friend WithEvents _Label1_6 As System.Windows.Forms.Label
    Friend WithEvents _Label1_4 As System.Windows.Forms.Label
    Friend WithEvents _Label1_5 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CheckB_NoGakkouRenzoku As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents CheckB_RNoGakkouTime As System.Windows.Forms.CheckBox
    Friend WithEvents PanelNoGakkouTime As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioB_GNoDiffGakkouTime As System.Windows.Forms.RadioButton
    Friend WithEvents RadioB_GNoSameGakkouTime As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckB_RNoGakunenTime As System.Windows.Forms.CheckBox
    Friend WithEvents PanelNoGakunenTime As System.Windows.Forms.Panel
    Friend WithEvents RadioB_NoDiffGakunenTime As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioB_NoSameGakunenTime As System.Windows.Forms.RadioButton
    Friend WithEvents CheckB_NoGakunenRenzoku As System.Windows.Forms.CheckBox

    Dim rNO As Integer 'データ行位置

    Dim iMBDown As Integer 'マウスボタン

    Dim fonSZ As Single '文字フォントサイズ（標準）
    Dim fonSZW As Single
    ''' <summary>
    ''' Because these are declared with Dim at class level, the fields are Private to each form
    ''' instance. The numeric ones start at zero.
    ''' </summary>
    Dim Lockflg As Integer
    Dim DwnFlg As Integer
    Dim JyuFLG As Integer
    Dim pX As Single
    Dim pY As Single
    Dim pXX As Single
    Dim pYY As Single
    ''' <summary>
    ''' The existing comment marks this as the flag for whether there is more to read. It is
    ''' explicitly initialized to False.
    ''' </summary>
    Dim sFin As Boolean = False   '次に読み込む有無
    Private PreventDoublePainted As Boolean = False '2009-11-27
End Class
