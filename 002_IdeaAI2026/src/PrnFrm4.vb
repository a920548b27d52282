Option Strict Off
Option Explicit On

''' <summary>Confirms print/output 6 (残り駒): the remaining lessons are listed in ID order.</summary>
Public Class PrnFrm4
    Inherits PrnFrmSel

    Private Shared _instance As PrnFrm4
    Public Shared ReadOnly Property Instance As PrnFrm4
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New PrnFrm4
            Return _instance
        End Get
    End Property

    Private Sub PrnFrm4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LayoutButtons()
    End Sub
End Class
