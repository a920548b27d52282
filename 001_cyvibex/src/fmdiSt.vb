Option Strict Off
Option Explicit On

''' <summary>
''' 共通ダイアログ（フォント、開く、保存）を持つだけのフォーム。表示はしない。
''' </summary>
Friend Class fmdiSt
    Inherits System.Windows.Forms.Form

    Friend WithEvents cdlgMdiFont As New System.Windows.Forms.FontDialog
    Friend WithEvents cdlgMdiOpen As New System.Windows.Forms.OpenFileDialog
    Friend WithEvents cdlgMdiSave As New System.Windows.Forms.SaveFileDialog

    Public Sub New()
        MyBase.New()
        Me.Name = "fmdiSt"
        Me.ShowInTaskbar = False
        ' The three dialogs are Friend fields so other code can use them directly. Only the font
        ' dialog's starting font is set here.
        cdlgMdiFont.Font = New Font("MS UI Gothic", 9.0F)
    End Sub
End Class
