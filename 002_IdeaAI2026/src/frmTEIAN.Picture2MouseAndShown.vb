' Side mouse buttons on Picture2 click Command4 or Command3 when a global setting allows, and on
' display the form restores its saved registry position, falling back to the main window's
' top-right corner.
Imports System.CodeDom.Compiler

Partial Public Class frmTEIAN
    Inherits System.Windows.Forms.Form

    Private Sub Picture2_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Picture2.MouseUp
        Select Case e.Button
            Case MouseButtons.XButton1   '側クリック
                ' Requires a positive GintMoveWithXButtonWheel and an enabled target button.
                If GintMoveWithXButtonWheel > 0 AndAlso Command4.Enabled Then Command4.PerformClick()
            Case MouseButtons.XButton2   '側クリック
                If GintMoveWithXButtonWheel > 0 AndAlso Command3.Enabled Then Command3.PerformClick()
        End Select

    End Sub

    Private Sub frmTEIAN_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Left = GetSetting("ideaAI2026T", "TEIAN", "Left", CStr(0))
        Me.Top = GetSetting("ideaAI2026T", "TEIAN", "Top", CStr(0))
        ' Only the form's top-left corner is tested against the main window's bounds.
        If Not mdi2020.Instance.DesktopBounds.Contains(Me.Location) Then
            Me.Left = mdi2020.Instance.Right - Me.Width
            Me.Top = mdi2020.Instance.Top
        End If
    End Sub

End Class
