' Raises the shared gintCHUDAN flag to 1 when Escape arrives while gintDAME is 1.
Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form
    Private Sub Pic1_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)
        ' Other keys or gintDAME values leave gintCHUDAN unchanged, and Index is unused.
        If KeyAscii = System.Windows.Forms.Keys.Escape And gintDAME = 1 Then gintCHUDAN = 1 'Thoat
    End Sub
End Class
