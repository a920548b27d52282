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
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmAIC()
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Text = "クラス選択"
    End Sub

    Friend Overrides Property SelArray As prin.tprnTBL()
        Get
            Return gintSELClass
        End Get
        Set(value As prin.tprnTBL())
            gintSELClass = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ItemCount As Integer
        Get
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
        For j As Integer = 1 To gintJyugyo
            If JUGYO(j).CRLT(0).intC = i Then Return True
        Next
        For j As Integer = 1 To gintSJyugyo
            For k As Integer = 1 To Sentaku(j).intCRLTMAX
                If Sentaku(j).CRLT(k).intC = i Then Return True
            Next
        Next
        Return False
    End Function

    Protected Overrides ReadOnly Property NoneMessage As String
        Get
            Return "何も選択されていません。対象のチェックボックスをクリックして選択してください。" & vbCrLf & vbCrLf & "クラスを指定しないときは、全クラスにチェックをつけてください。"
        End Get
    End Property
End Class
