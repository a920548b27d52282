Option Strict Off
Option Explicit On

''' <summary>Choice of classes and teachers for print/output 13 (クラス先生授業設定).</summary>
Public Class PrnFrm12
    Inherits PrnFrmSel

    Private Shared _instance As PrnFrm12
    Public Shared ReadOnly Property Instance As PrnFrm12
        Get
            ' Instance hands back the one live dialog and builds a new one once the last instance
            ' has been disposed.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New PrnFrm12
            Return _instance
        End Get
    End Property

    Private Sub PrnFrm12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Preserve keeps earlier flags, while the extra slots let the lambdas below read items 1
        ' to count without going past the end.
        ReDim Preserve gintPrnOptClass(gintClass + 1)
        ReDim Preserve gintPrnOptTeach(gintTeach + 1)
        ' Classes are added first and teachers second, so ApplySelection reads them as Checked(0)
        ' and Checked(1).
        AddList("クラス", gintClass, Function(i) Class_Renamed(i).strName, Function(i) gintPrnOptClass(i).FLG = 1)
        AddList("先生", gintTeach, Function(i) Teach(i).strName, Function(i) gintPrnOptTeach(i).FLG = 1)
        LayoutButtons()
    End Sub

    Protected Overrides Sub ApplySelection()
        FillWK(gintPrnOptClass, WKintPrnOptClass, gintClass, Checked(0))
        FillWK(gintPrnOptTeach, WKintPrnOptTeach, gintTeach, Checked(1))
    End Sub
End Class
