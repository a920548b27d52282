' Key handler for Pic1 that sets gintCHUDAN to 1 when Escape is pressed while gintDAME is 1.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox
Imports Microsoft.Win32

Partial Public Class frmTenav2
    Inherits System.Windows.Forms.Form

#Region " Control-Event "

#Region "Sub Pic1_KeyPress"
    Private Sub Pic1_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)
        ' Keys.Escape equals ASCII 27, so it matches KeyAscii directly; any other key or gintDAME
        ' value leaves gintCHUDAN unchanged, and this handler never clears it.
        If KeyAscii = Keys.Escape And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub
#End Region

#End Region

End Class 'frmTenav2
