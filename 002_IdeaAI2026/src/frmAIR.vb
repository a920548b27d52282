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
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmAIR()
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Text = "教室選択"
    End Sub

    Friend Overrides Property SelArray As prin.tprnTBL()
        Get
            Return gintSELRoom
        End Get
        Set(value As prin.tprnTBL())
            gintSELRoom = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ItemCount As Integer
        Get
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
        For j As Integer = 1 To gintJyugyo
            If JUGYO(j).CRLT(0).intR = i Then Return True
        Next
        For j As Integer = 1 To gintSJyugyo
            For k As Integer = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(k).intR = i Then Return True
            Next
        Next
        Return False
    End Function

    Protected Overrides ReadOnly Property NoneMessage As String
        Get
            Return "何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbCrLf & vbCrLf & "教室を指定しないときは、全教室にチェックをつけてください。"
        End Get
    End Property
End Class
