Option Strict Off
Option Explicit On

''' <summary>
''' 指定作成：教科（科目）選択。gintSELLesson に書く。
''' </summary>
Public Class frmAIL
    Inherits frmAISelBase

    Private Shared _instance As frmAIL
    Public Shared ReadOnly Property Instance As frmAIL
        Get
            ' A new dialog is made only after the previous one was disposed. Otherwise the same
            ' form is shown again and reloads from gintSELLesson.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmAIL()
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New("教科")
    End Sub

    Friend Overrides Property SelArray As prin.tprnTBL()
        Get
            ' The base class goes through this property both to read the lesson selection table
            ' and to store it after growing it.
            Return gintSELLesson
        End Get
        Set(value As prin.tprnTBL())
            gintSELLesson = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ItemCount As Integer
        Get
            ' Lessons are numbered 1 to gintLesson. Slot 0 of the table is used for the number
            ' selected.
            Return gintLesson
        End Get
    End Property

    Protected Overrides Function ItemName(ByVal i As Integer) As String
        Return Lesson(i).strName
    End Function

    ''' <summary>
    ''' 授業（JUGYO の CRLT(0)、選択授業の CRLT(1..)）で使われている科目か
    ''' </summary>
    Protected Overrides Function ItemUsed(ByVal i As Integer) As Boolean
        ' Compares the intL member of each combination with the lesson number.
        Return UsedInJugyo(i, Function(c) c.intL)
    End Function
End Class
