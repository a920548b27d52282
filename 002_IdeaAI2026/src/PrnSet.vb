' Holds the fields of the PrnSet Windows Forms form: public arrays of buttons, labels, radio
' buttons and check boxes, individually declared WithEvents controls, one shared PrnSet reference,
' and private flags and indexes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PrnSet
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Each array groups same-typed controls so one can be reached by index; the field stays
    ''' Nothing until an array is assigned, so indexing it earlier throws.
    ''' </summary>
    Public Command1() As System.Windows.Forms.Button
    Public Command2() As System.Windows.Forms.Button
    Public Label8() As System.Windows.Forms.Label
    Public OptSen() As System.Windows.Forms.RadioButton
    Public Option1() As System.Windows.Forms.RadioButton
    Public Option2() As System.Windows.Forms.RadioButton
    Public Option3() As System.Windows.Forms.RadioButton
    Public OptionKei() As System.Windows.Forms.RadioButton
    Public OptsenM() As System.Windows.Forms.RadioButton
    Public chkCls() As System.Windows.Forms.CheckBox
    Public chkLsn() As System.Windows.Forms.CheckBox
    Public chkRom() As System.Windows.Forms.CheckBox
    Public chkTea() As System.Windows.Forms.CheckBox
    Public comPrnSetOK() As System.Windows.Forms.Button
    Public lblFontSET() As System.Windows.Forms.Label
    Public optSenakuPrn1() As System.Windows.Forms.RadioButton
    Public txtCls() As System.Windows.Forms.Label
    Public txtLsn() As System.Windows.Forms.Label
    Public txtRom() As System.Windows.Forms.Label
    Public txtTea() As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events, and assigning a
    ''' new control to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents ComboBitSmaller As ComboBox
    Friend WithEvents ButtonChangeHN As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents TextBExpandHorizontal As TextBox
    Friend WithEvents TextBExpandVertical As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents SaveFileD_Settings As SaveFileDialog

    ''' <summary>
    ''' Shared, so every PrnSet instance sees this one reference.
    ''' </summary>
    Private Shared _instance As PrnSet
    ''' <summary>
    ''' At class level, Dim makes these fields Private to PrnSet.
    ''' </summary>
    Dim bakgintPrinter As Boolean
    Dim indexCmbSet1 As Integer
    Dim indexCmbSet2 As Integer
    Dim indexCmbSet3 As Integer

    ' ☆ RC1.04 フィードイン初動作表示OFFフラグ
    Dim LoadFLG As Integer
    ' RC1.03R
    Dim sfin As Boolean

    ' 印刷可能(F)/不可(T) フラグ V6.3.8.9
    Dim forbidprint As Boolean

End Class
