' Finds the remaining-move entry with the largest intTesu in AIgogo.NOKORI, using entry 0 as the
' maximum slot, and zeroes shared counters.
Imports System.Management


Partial Public Class frmTenav3
    Inherits Form

    Friend Shared Function NokoItte() As Integer
        'AI残り手の処理

        Dim iMax As Integer
        Dim i As Integer

        iMax = 0


        ' Both early exits return 0 without changing NOKORI(0).intTesu.
        If AIgogo.NOKORI(0).intNum = 0 Then '残り手の数==0の時
            GoTo JumpPlace
        End If

        If ItteModosi.ItteCount = 0 Then        'デバッグ用
            GoTo JumpPlace
        End If

        ' Strict comparison keeps the first tie, so intTesu 3,7,7 returns 2; if every value is at
        ' most 0, the result is 0.
        AIgogo.NOKORI(0).intTesu = 0
        For i = 1 To AIgogo.NOKORI(0).intNum
            If AIgogo.NOKORI(0).intTesu < AIgogo.NOKORI(i).intTesu Then
                AIgogo.NOKORI(0).intTesu = AIgogo.NOKORI(i).intTesu
                iMax = i
            End If
        Next

JumpPlace:

        Return iMax

    End Function

    Public Sub siCRLTJSClear()
        'AI王手検討用変数初期化
        iCC = 0
        iRR_Renamed = 0
        iLL = 0
        iTT = 0
        iJJ = 0
        iSS = 0
        iSJ = 0
    End Sub

End Class
