Option Strict Off
Option Explicit On

''' <summary>
''' 指定作成：クラス選択。gintSELClass に書く。
''' </summary>
Public Class frmAIC
    Inherits frmAISelBase

    Private Shared _instance As frmAIC
    Public Shared ReadOnly Property Instance As frmAIC
        Get
            ' A disposed form cannot be shown again, so a new one is built. Otherwise the same
            ' instance is reused, and it rebuilds its list from SelArray each time it becomes
            ' visible.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmAIC()
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New("クラス")
    End Sub

    Friend Overrides Property SelArray As prin.tprnTBL()
        Get
            ' The base dialog reads and writes the class selection table through this property.
            ' Writing back lets it replace the global table with a grown copy.
            Return gintSELClass
        End Get
        Set(value As prin.tprnTBL())
            gintSELClass = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ItemCount As Integer
        Get
            ' Classes are numbered 1 to gintClass. Entry 0 of the selection table holds the count
            ' instead.
            Return gintClass
        End Get
    End Property

    Protected Overrides Function ItemName(ByVal i As Integer) As String
        Return Class_Renamed(i).strName
    End Function

    ''' <summary>
    ''' 授業（JUGYO の CRLT(0)、選択授業の CRLT(1..)）で使われているクラスか
    ''' </summary>
    Protected Overrides Function ItemUsed(ByVal i As Integer) As Boolean
        ' Compares the intC member of each combination with the class number.
        Return UsedInJugyo(i, Function(c) c.intC)
    End Function
End Class
