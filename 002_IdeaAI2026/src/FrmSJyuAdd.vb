' Declares the controls of a designer-generated partial form: labels, check boxes, panels, a tab
' control with two pages, and a context menu with six items, plus private state fields; the
' controls use WithEvents so Handles clauses can attach handlers to their events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSJyuAdd
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Private WithEvents _lblC_0 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents _Label5_0 As System.Windows.Forms.Label
    Private WithEvents _Label5_1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend rather than Private, so other code in the same assembly can reach this check box;
    ''' CheckEmptyMSG, the panels and the tab fields below are Friend as well.
    ''' </summary>
    Friend WithEvents CheckAlwaysDelete As CheckBox
    ''' <summary>
    ''' Context menu whose six items are declared on the following lines.
    ''' </summary>
    Private WithEvents PopSJyuAdd As ContextMenuStrip
    Private WithEvents PopSJaddNINS As ToolStripMenuItem
    Private WithEvents PopSJaddCINS As ToolStripMenuItem
    Private WithEvents PopSJaddCUT As ToolStripMenuItem
    Private WithEvents PopSJaddCOPY As ToolStripMenuItem
    Private WithEvents PopSJaddPASTE As ToolStripMenuItem
    Private WithEvents PopSJaddDEL As ToolStripMenuItem
    Friend WithEvents CheckEmptyMSG As CheckBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these fields Private, and they start at zero, False or Nothing
    ''' until assigned.
    ''' </summary>
    Dim iJYUCount As Integer

    Dim JCNO As Integer
    Dim JNO As Integer
    Dim DwnFlg As Integer       '0-押されてない　1-表示モード　2-押された

    '２分割法共通
    Friend SNo As Integer
    Dim pYY As Single
    Dim pXX As Single
    Dim Jbak As Integer
    Dim GrdFlg As Integer       '0-非編集中 1-編集中　縦線を移動　2-編集中　単位設定中　3-編集中　選択単位を表示
    '２分割法共通-------------------

    Dim wkSENTAKU As Define2.TblAllJYUGYO
    Dim CCHGFlg0 As Integer
    Dim RCHGFlg0 As Integer
    Dim LCHGFlg0 As Integer
    Dim TCHGFlg0 As Integer
    Dim MouseFlg As Integer
    Dim sFin As Boolean

    Dim COLI As Integer
    Dim COLSEL As Integer
    Dim ROWI As Integer
    Dim ROWSEL As Integer
    Dim PreventDoublePainted As Boolean

    Dim MultiJINDEXaddF As Integer  'フィールド一括追加　開始index 
    Dim MultiJINDEXaddT As Integer  '　　　　　  〃  終了index

    'ポップアップメニュー用
    Dim popSaddINDEX As Integer

    Dim isEdited As Boolean

    ''' <summary>
    ''' Shared, so this one reference belongs to the type rather than to each form instance.
    ''' </summary>
    Private Shared _instance As FrmSJyuAdd

End Class
