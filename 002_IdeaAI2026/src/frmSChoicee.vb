Option Strict Off
Option Explicit On

''' <summary>
''' 指定授業（選択・合同・展開・ＴＴ授業）の選択。gintPrnOptSen に書く。
''' giSChoiceFLG（3:確定に、4:確定解除、5:駒はずし、6:駒入れ）で、する事のある授業だけ選べる。
''' </summary>
Public Class frmSChoicee
    Inherits frmAISelBase

    ''' <summary>
    ''' Exposes the elective entries in Sentaku as a selectable list through the overrides of
    ''' frmAISelBase, with the chosen set held in gintPrnOptSen through SelArray. ItemUsed filters
    ''' entries against giSChoiceFLG, and one shared form instance is reused.
    ''' </summary>
    Private Shared _instance As frmSChoicee
    Public Shared ReadOnly Property Instance As frmSChoicee
        Get
            ' A disposed form is replaced, so reopening after a close gives a new form.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSChoicee()
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        Text = "選択・合同・展開・ＴＴ授業の指定"
    End Sub

    Friend Overrides Property SelArray As prin.tprnTBL()
        Get
            Return gintPrnOptSen
        End Get
        Set(value As prin.tprnTBL())
            gintPrnOptSen = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ItemCount As Integer
        Get
            Return gintSJyugyo
        End Get
    End Property

    Protected Overrides Function ItemName(ByVal i As Integer) As String
        ' The name is cut to 12 characters and followed by numMAX, for example a count of 4 gives
        ' "name(4)".
        Return Strings.Left(Sentaku(i).strName, 12) & "(" & Sentaku(i).numMAX & ")"
    End Function

    Protected Overrides Function ItemUsed(ByVal i As Integer) As Boolean
        With Sentaku(i)
            ' An entry with no rows or no slots is never offered.
            If .intCRLTMAX <= 0 OrElse .numMAX <= 0 Then Return False
            For e As Integer = 1 To .numMAX
                ' A slot counts as placed only when both its day and period indexes are positive.
                Dim bolPlaced As Boolean = .intDnum(e) > 0 AndAlso .intHnum(e) > 0
                Select Case giSChoiceFLG
                    Case 3
                        If bolPlaced AndAlso .intNKJH(e).intHOPT < 39 Then Return True
                    Case 4
                        ' A slot whose intHOPT is exactly 39 matches neither flag 3 nor flag 4.
                        If bolPlaced AndAlso .intNKJH(e).intHOPT > 39 Then Return True
                    Case 5
                        If bolPlaced Then Return True
                    Case 6
                        If Not bolPlaced Then Return True
                    Case Else
                        ' Any other flag value returns on the first slot, so every entry with rows
                        ' and slots is offered.
                        Return True
                End Select
            Next
        End With
        Return False
    End Function

    Protected Overrides ReadOnly Property NoneMessage As String
        Get
            Return "選択合同展開ＴＴ授業が選択されていません。対象のチェックボックスをクリックして選択してください。"
        End Get
    End Property
End Class
