' Declares fields of a partial Windows Forms form class: a component container, a public tooltip,
' integer flags and numbers, single-precision coordinate fields, and a public radio-button array.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTeachS
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

    Private tNO As Integer                 '選択した講師Ｎｏ

    Private iMBDown As Integer
    Private fonSZ As Single
    Private fonSZW As Single
    Private Lockflg As Integer
    Private DwnFlg As Integer              '画面を移動中か？
    Private JyuFLG As Integer
    Private pX As Single
    Private pY As Single
    Private pXX As Single
    Private pYY As Single

    ''' <summary>
    ''' Declared without a size, this array stays Nothing until other code assigns it.
    ''' </summary>
    Public Option2() As RadioButton

End Class
