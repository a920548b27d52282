' Designer-marked partial declaration of a Windows Forms form that holds only fields: groups of
' radio buttons, check boxes, labels, buttons and custom text boxes kept as arrays, four panels, a
' table layout panel, a tool tip, an integer and a shared reference to a form of this class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJID
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' An array field declared without a size holds Nothing until an array is assigned, so indexing
    ''' it before then throws NullReferenceException.
    ''' </summary>
    Public Option1() As System.Windows.Forms.RadioButton
    Public Optjc() As System.Windows.Forms.RadioButton
    Public Optjl() As System.Windows.Forms.RadioButton
    Public Optjr() As System.Windows.Forms.RadioButton
    Public Optjt() As System.Windows.Forms.RadioButton
    Public Optsc() As System.Windows.Forms.RadioButton
    Public Optsl() As System.Windows.Forms.RadioButton
    Public Optsr() As System.Windows.Forms.RadioButton
    Public Optss() As System.Windows.Forms.RadioButton
    Public Optst() As System.Windows.Forms.RadioButton
    Public TextLetter() As REMOVEcrlfTextBox
    Public chkJ() As System.Windows.Forms.CheckBox
    Public chkS() As System.Windows.Forms.CheckBox
    Public comSenPrn3() As System.Windows.Forms.Button
    Public txtJ() As System.Windows.Forms.Label
    Public txtS() As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets methods handle these panels' events through Handles clauses.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Dim at class level makes this field Private, and it starts at 0.
    ''' </summary>
    Dim senLetters As Integer
    ''' <summary>
    ''' Shared, so one reference is held for the whole class rather than one per form, and it starts
    ''' as Nothing.
    ''' </summary>
    Private Shared _instance As frmJID

End Class
