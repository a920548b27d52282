Option Explicit On
Imports System
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TCountPD_KousokuHiruyasumi As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnTRens As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnTRENBRK As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TNCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnT1JKin As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnTGOZEN As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TNW As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnTCLREN As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnTOptGakunen As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnTOptSchool As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnTSchoolPerDay As System.Windows.Forms.DataGridViewCheckBoxColumn

    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until assigned, and indexing
    ''' them before that throws NullReferenceException. They are separate fields from the sixteen
    ''' _CheckKamoku_0 to _CheckKamoku_15 controls and the four _TextCSVFile_n and _TextJikanFile_n
    ''' controls numbered 0 to 3.
    ''' </summary>
    Public CheckKamoku() As CheckBox
    Public TextCSVFile() As REMOVEcrlfTextBox
    Public TextJikanFile() As REMOVEcrlfTextBox

    '既存データに色設定が含まれている場合とその場合にも名称を書き換えた場合に使用する色
    ''' <summary>
    ''' ControlChars.CrLf is a constant, so this concatenation is still a compile-time Const and the
    ''' tooltip shows as two lines. This text is for rows that carry both colour and restriction
    ''' settings.
    ''' </summary>
    Private Const TipText_ColorKin As String = "この行にはカラー設定や禁制設定の情報が含まれています。" & ControlChars.CrLf & _
    "名称などの情報を操作すると、カラー設定や禁制設定が初期化されます。"
    ''' <summary>
    ''' This text is for rows that carry colour settings only. Unlike TipText_ColorKin, it warns
    ''' that only colour settings are reset.
    ''' </summary>
    Private Const TipText_ColorOnly As String = "この行にはカラー設定のみが含まれています。" & ControlChars.CrLf & _
    "名称などの情報を操作すると、カラー設定が初期化されます。"
    ''' <summary>
    ''' This text is for rows whose colour or restriction settings have already been reset, so
    ''' unlike the two texts above it gives no warning.
    ''' </summary>
    Private Const TipText_Reset As String = "この行に含まれていたカラー設定や禁制設定は初期化されています。"

    ''' <summary>
    ''' Auto-implemented Boolean properties start as False. A form that is never told otherwise
    ''' treats its data as not new and not yet added.
    ''' </summary>
    ''' <summary>
    ''' These flags are Private, so only this class reads or sets them, unlike SFin.
    ''' </summary>
    Private bolRomRep As Boolean '教室行のROOM置換フラグ
    Private bolRomDefLoad As Boolean
    ''' <summary>
    ''' These Integer fields start at 0, so 0 is also the value before any selection has been
    ''' recorded.
    ''' </summary>
    Private pintClassSEL As Integer
    Private pintRoomSEL As Integer
    Private pintLessonSEL As Integer
    Private pintTeachSEL As Integer
    ''' <summary>
    ''' Shared means one slot for the whole application domain, not one per form. It starts as
    ''' Nothing, and while it holds a form that form stays reachable and cannot be
    ''' garbage-collected.
    ''' </summary>
    Private Shared _instance As frmTsuika
End Class
