Option Strict Off
Option Explicit On

''' <summary>
''' 指定作成：教室選択。gintSELRoom に書く。
''' </summary>
Public Class frmAIR
    Inherits frmAISelBase

    Private Shared _instance As frmAIR
    Public Shared ReadOnly Property Instance As frmAIR
        Get
            ' The instance is replaced only when it is missing or disposed. A reused one still
            ' reloads its checks from gintSELRoom on each showing.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmAIR()
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New("教室")
    End Sub

    Friend Overrides Property SelArray As prin.tprnTBL()
        Get
            ' The base dialog reads the room table through this property and writes it back after
            ' growing it to ItemCount+1 slots.
            Return gintSELRoom
        End Get
        Set(value As prin.tprnTBL())
            gintSELRoom = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ItemCount As Integer
        Get
            ' Rooms are numbered 1 to gintRoom. Slot 0 of the table holds the selected count.
            Return gintRoom
        End Get
    End Property

    Protected Overrides Function ItemName(ByVal i As Integer) As String
        Return Room(i).strName
    End Function

    ''' <summary>
    ''' 授業（JUGYO の CRLT(0)、選択授業の CRLT(1..)）で使われている教室か
    ''' </summary>
    Protected Overrides Function ItemUsed(ByVal i As Integer) As Boolean
        ' Compares the intR member of each combination with the room number.
        Return UsedInJugyo(i, Function(c) c.intR)
    End Function
End Class
