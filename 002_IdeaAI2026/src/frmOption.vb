' Declares the state of an options form: public control arrays, event-bound controls, private
' integer and single-precision working values, and one shared instance reference; the file itself
' holds no logic.
Option Strict On
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These four control arrays start as Nothing, so each array and its elements must be created
    ''' before any element is read.
    ''' </summary>
    Public Label1() As System.Windows.Forms.Label
    Public Label2() As System.Windows.Forms.Label
    Public Option1() As System.Windows.Forms.RadioButton
    Public Option2() As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields; assigning a new control moves the
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label17 As Label
    Friend WithEvents ButtonOpenShitei As Button
    Friend WithEvents ButtonDblC As Button
    Friend WithEvents CheckB_AutoSaveNumbering As CheckBox
    Friend WithEvents Label18 As Label
    Friend WithEvents NumUD_AutoSaveGen As NumericUpDown
    Friend WithEvents TrackBar_ginstSIKO As TrackBar

    Private L2 As Integer
    Private L0 As Integer
    Private L1 As Integer
    Private L3 As Integer
    Private JNO As Integer
    Private jnum As Integer
    Private ColCLTE As Integer          '変更行の色番号
    Private RowCLTE As Integer
    Private Xsize As Single
    Private Ysize As Single
    Private XOsize As Single
    Private YOsize As Single
    Private XGsize As Single
    Private YGsize As Single
    Private wkAfterMaxCountCLTE As Integer
    Private wkAfterTypeOfCLTE As Integer
    ''' <summary>
    ''' Shared, so every frmOption object sees the same reference, which stays Nothing until
    ''' assigned.
    ''' </summary>
    Private Shared _instance As frmOption
End Class
