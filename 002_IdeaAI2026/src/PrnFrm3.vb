Option Strict Off
Option Explicit On

''' <summary>Choice of the elective lessons (Sentaku) for print/output 3 (選択授業設定).</summary>
Public Class PrnFrm3
    Inherits PrnFrmSel

    Private Shared _instance As PrnFrm3
    Public Shared ReadOnly Property Instance As PrnFrm3
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New PrnFrm3
            Return _instance
        End Get
    End Property

    Private Sub PrnFrm3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Preserve keeps the earlier flags, so the list opens with the last choice checked.
        ReDim Preserve gintPrnOptSentaku(gintSJyugyo + 1)
        ' Only a flag of exactly 1 shows as checked.
        AddList("選択授業", gintSJyugyo, Function(i) Sentaku(i).strName, Function(i) gintPrnOptSentaku(i) = 1)
        LayoutButtons()
    End Sub

    Protected Overrides Sub ApplySelection()
        Dim c As List(Of Integer) = Checked(0)
        For i As Integer = 1 To gintSJyugyo
            ' Checked gives 1-based numbers that match slots 1 to gintSJyugyo. Example: with 6
            ' lessons and boxes 2 and 5 checked, slots 2 and 5 become 1 and the rest 0.
            gintPrnOptSentaku(i) = If(c.Contains(i), 1, 0)
        Next
        ' Slot 0 holds the number of chosen lessons, 2 in that example.
        gintPrnOptSentaku(0) = c.Count
    End Sub
End Class
