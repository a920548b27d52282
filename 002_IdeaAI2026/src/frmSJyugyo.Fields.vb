' Holds the form's field state: a tooltip, integer counters and flags, one class-wide form
' reference and one control reference.
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    Public ToolTip1 As System.Windows.Forms.ToolTip

    '選択空きコマ数
    Dim iJYUCount As Integer

    '選択登録空きコマ数
    Dim DwnFlg As Integer

    ''AddButtonを起動内で変動しないように設定

    Dim Jbak As Integer '終業数の退避用

    ''' <summary>
    ''' In VB.NET the trailing As Integer applies to every name listed, so all four are Integer and
    ''' start at 0.
    ''' </summary>
    Dim CCHGFlg0, RCHGFlg0, LCHGFlg0, TCHGFlg0 As Integer

    Dim COLI, COLSEL, ROWI, ROWSEL As Integer


#Region "マウスオーバー時にコントロールの色が薄くなるのを防ぐ"

    ''' <summary>
    ''' Shared, so one reference is kept for the whole class rather than per form; it stays Nothing
    ''' until assigned.
    ''' </summary>
    Private Shared _instance As frmSJyugyo
#End Region

    Private currentMouseOverControl As Control


End Class
