Option Strict Off
Option Explicit On

''' <summary>Choice of the subjects for print/output 12 (科目一覧).</summary>
Public Class PrnFrm6
    Inherits PrnFrmSel

    Private Shared _instance As PrnFrm6
    Public Shared ReadOnly Property Instance As PrnFrm6
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New PrnFrm6
            Return _instance
        End Get
    End Property

    Private Sub PrnFrm6_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReDim Preserve gintPrnOptLesson(gintLesson + 1)
        ' Item i is checked when its FLG is 1, so the last selection reappears.
        AddList("科目", gintLesson, Function(i) Lesson(i).strName, Function(i) gintPrnOptLesson(i).FLG = 1)
        LayoutButtons()
    End Sub

    Protected Overrides Sub ApplySelection()
        ' Example: with lessons 2 and 4 checked, opt(2).iJUN is 1, opt(4).iJUN is 2, wk(1).iNum is
        ' 2, wk(2).iNum is 4 and wk(0).iNum is 2.
        FillWK(gintPrnOptLesson, WKintPrnOptLesson, gintLesson, Checked(0))
    End Sub
End Class
