' Declares the fields of a partial Windows Forms class: public common dialogs, timers and menu
' items declared WithEvents, a User32 SendMessage import, and private state such as a shared
' instance slot, a thread, an MdiClient reference and scroll message constants.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO.Path
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports System.IO.Compression
Imports System.Management
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.FileIO.FileSystem

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mdi2020
    Inherits System.Windows.Forms.Form


    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CmnDialogOpen As System.Windows.Forms.OpenFileDialog
    Public CmnDialogSave As System.Windows.Forms.SaveFileDialog
    Public CmnDialogFont As System.Windows.Forms.FontDialog
    Public CmnDialogColor As System.Windows.Forms.ColorDialog
    Public CmnDialogPrint As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive this timer's events.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents pop1HuriSeigen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pop1HuriSeigenK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSupport As ToolStripMenuItem
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents menuShiteiITIRAN As ToolStripMenuItem
    Friend WithEvents menuShiteiNo1 As ToolStripMenuItem
    Friend WithEvents menuShiteiNo2 As ToolStripMenuItem
    Friend WithEvents menuShiteiNo3 As ToolStripMenuItem
    Friend WithEvents menuShiteiNo4 As ToolStripMenuItem
    Friend WithEvents ActivemdiChildCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POPSJ_Show_SFrms As ToolStripMenuItem
    Friend WithEvents POPJYU_Show_SFrms As ToolStripMenuItem
    Friend WithEvents menuSupportWeb As ToolStripMenuItem
    Friend WithEvents MenuJSJmergeSS As ToolStripMenuItem
    Friend WithEvents menuImportExport As ToolStripMenuItem
    Friend WithEvents menuPrnTextImport As ToolStripMenuItem
    Friend WithEvents menuPrnTextExport As ToolStripMenuItem
    Friend WithEvents menuAKAKOMAs As ToolStripMenuItem
    Friend WithEvents menuSMakeAKA As ToolStripMenuItem
    Friend WithEvents MenuJSJclassInherit As ToolStripMenuItem
    Friend WithEvents ToolsCtrlFH As ToolStripMenuItem
    Friend WithEvents MenuCtrlFH_Find As ToolStripMenuItem
    Friend WithEvents MenuCtrlFH_Replace As ToolStripMenuItem
    Friend WithEvents MenuItemFindNext As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error read the Win32 error after a call, and
    ''' CharSet.Auto picks the Unicode entry point on current Windows; wParam and lParam are 32-bit
    ''' Integer here.
    ''' </summary>
    <DllImport("User32", CharSet:=CharSet.Auto, _
    SetLastError:=True)> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal uMsg As UInteger, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

#Region " フィールド等 "

    ''' <summary>
    ''' Shared, so one slot serves the whole class rather than each form object.
    ''' </summary>
    Private Shared _instance As mdi2020
    Private BGIndex As Integer
    Public BGThread As Thread
    Private ClientofMDI As MdiClient
    Private IsInMdiChild As Boolean
    ''' <summary>
    ''' Typed Object, so uses of these two fields are late bound.
    ''' </summary>
    Private WStateBAK As Object
    Private frmNameBAK As Object
    ''' <summary>
    ''' Standard Windows scroll message identifiers, typed UInteger to match the uMsg parameter of
    ''' SendMessage; WM_VSCROLL is 0x115 and WM_HSCROLL is 0x114.
    ''' </summary>
    Private Const WM_VSCROLL As UInteger = &H115
    Private Const WM_HSCROLL As UInteger = &H114
#End Region
    ''' <summary>
    ''' Holds an ImeMode value as a field.
    ''' </summary>
    Private wkimemode As System.Windows.Forms.ImeMode
    ''' <summary>
    ''' The array is Nothing until assigned, so code must check for Nothing or fill it before
    ''' indexing.
    ''' </summary>
    Public menuClassJM() As ToolStripMenuItem '選択したクラスのメニューアイテム群
End Class
