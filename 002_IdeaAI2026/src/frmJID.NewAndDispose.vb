' Holds the construction and disposal part of the frmJID form, along with its WithEvents control
' fields and a few form-level state fields. The constructor builds the base Form and then calls
' InitializeComponent. Dispose frees the components container only on an explicit dispose, and
' always passes the call on to the base Form.
Option Explicit On


Partial Public Class frmJID
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Base Form construction runs first, then InitializeComponent; the control fields below have
    ''' no initializers of their own.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call; on the finalizer path it is False,
        ' and managed objects such as the container are left alone.
        If Disposing Then
            ' This check skips the call when no components container was ever created.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether Disposing is True or False, so the Form always releases its
        ' own resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    Public WithEvents lblJIGPrV As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls' events with Handles clauses.
    ''' </summary>
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _Option1_5 As System.Windows.Forms.RadioButton
    Public WithEvents ComPut As System.Windows.Forms.Button
    Public WithEvents ComGet As System.Windows.Forms.Button
    Public WithEvents ComDel As System.Windows.Forms.Button
    Public WithEvents ComTuika As System.Windows.Forms.Button
    Public WithEvents Text2 As REMOVEcrlfTextBox
    Public WithEvents Text1 As REMOVEcrlfTextBox
    Public WithEvents grdAtoB As System.Windows.Forms.DataGridView
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents _Label4_2 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents TextT As REMOVEcrlfTextBox
    Public WithEvents _Option1_4 As System.Windows.Forms.RadioButton
    Public WithEvents comboL As System.Windows.Forms.ComboBox
    Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
    Public WithEvents _chkJ_4 As System.Windows.Forms.CheckBox
    Public WithEvents TextJ As REMOVEcrlfTextBox
    Public WithEvents _txtJ_4 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjc_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjc_4 As System.Windows.Forms.RadioButton
    Public WithEvents _txtJ_0 As System.Windows.Forms.Label
    Public WithEvents Fjc As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjr_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjr_3 As System.Windows.Forms.RadioButton
    Public WithEvents _txtJ_1 As System.Windows.Forms.Label
    Public WithEvents Fjr As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjl_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjl_7 As System.Windows.Forms.RadioButton
    Public WithEvents _txtJ_2 As System.Windows.Forms.Label
    Public WithEvents Fjl As System.Windows.Forms.GroupBox
    Public WithEvents _chkJ_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Optjt_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Optjt_7 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' closetype starts at 2 for every new instance of the form.
    ''' </summary>
    Dim closetype As Integer = 2
    ''' <summary>
    ''' In Visual Basic the bound is the upper index, so intJflg holds six elements, 0 through 5,
    ''' all starting at 0.
    ''' </summary>
    Friend intJflg(5) As Integer
    ''' <summary>
    ''' intSflg holds seven elements, 0 through 6, all starting at 0.
    ''' </summary>
    Friend intSflg(6) As Integer
    ''' <summary>
    ''' SFin starts as False for each new form instance.
    ''' </summary>
    Friend SFin As Boolean = False

End Class
