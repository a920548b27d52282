Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Threading

Partial Module AI2020

    ''' <summary>
    ''' 提案の連続数。未設定(0)なら、同じintJnumを持つ駒の数を数える（最低1）
    ''' </summary>
    Private Function fTeianLEN(ByVal wkTeian As TENAOSI.tblTEIAN) As Integer
        ' A nonzero intLEN is used as is; only zero falls back to counting matching entries.
        Dim wkLEN As Integer = wkTeian.intLEN
        If wkLEN = 0 Then
            Dim wkJ As Define2.TblAllJYUGYO
            ' intSJ = 1 reads the regular-lesson table JUGYO and any other value reads Sentaku,
            ' both at intNum.
            If wkTeian.intSJ = 1 Then wkJ = Define.JUGYO(wkTeian.intNum) Else wkJ = Define.Sentaku(wkTeian.intNum)
            For i As Integer = 1 To wkJ.numMAX
                ' Counts the entries 1 to numMAX whose intJnum equals the proposal's. Example:
                ' three entries with intJnum 2 give a length of 3.
                If wkJ.intNKJH(i).intJnum = wkTeian.intJnum Then wkLEN += 1
            Next
            ' With no match the length is still 1, so the checks never get a zero-length block.
            If wkLEN = 0 Then wkLEN = 1
        End If
        Return wkLEN
    End Function

    ''' <summary>
    ''' その日の、入れられる（RType=0で、動かす駒もない）開始時限の数を数える
    ''' </summary>
    Private Sub sCountFree(ByVal wkDay As Integer, ByVal wkARI As INMSet()(), ByRef wkCnt As Integer)
        For wkHour As Integer = 1 To Define.gintHour
            ' Only starts left at RType 0 with Canremove 0 are counted, so rejected starts and
            ' starts usable only by moving are both excluded.
            If wkARI(wkDay)(wkHour).RType = 0 AndAlso wkARI(wkDay)(wkHour).Canremove = 0 Then
                ' Interlocked.Increment keeps the add to the ByRef counter atomic if other threads
                ' update the same variable.
                Interlocked.Increment(wkCnt)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 通常授業：1日分のチェック（fChkJ2020Nextの日ループ）
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Sub pcFlow(ByVal wkDay As Integer, ByVal wkTeian As TENAOSI.tblTEIAN, ByRef wkARI As INMSet()(), ByRef wkCnt As Integer)
        With Define.JUGYO(wkTeian.intNum).CRLT(0)
            ' Class, room, lesson and teacher come from CRLT(0) of the regular lesson; the call
            ' marks wkARI(wkDay) in place.
            FCJTHR2020Next(wkTeian, wkDay, fTeianLEN(wkTeian), wkARI, wkTeian.intNum, .intC, .intR, .intL, .intT, wkTeian.intJnum, wkTeian.intKnum)
        End With
        ' Must follow the check, because it counts the marks that call has just set.
        sCountFree(wkDay, wkARI, wkCnt)
    End Sub

    ''' <summary>
    ''' 選択授業：1日分のチェック（fChkS2020Nextの日ループ）
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Sub pcSelKKFlow(ByVal wkDay As Integer, ByVal wkTeian As TENAOSI.tblTEIAN, ByRef wkARI As INMSet()(),
                            ByVal jnumCDS As Integer(), ByVal jnumRRS As Integer(), ByVal jnumLLS As Integer(), ByVal jnumTTS As Integer(), ByRef wkCnt As Integer)
        FCSTHR2020Next(wkTeian, wkDay, fTeianLEN(wkTeian), wkARI, wkTeian.intNum, wkTeian.intJnum, wkTeian.intKnum, jnumCDS, jnumRRS, jnumLLS, jnumTTS)
        ' Counted after the elective check has marked this day.
        sCountFree(wkDay, wkARI, wkCnt)
    End Sub

    ''' <summary>
    ''' 自動配置時：1日分のチェック。intSJ=1は通常授業、それ以外は選択授業。
    ''' wkTENALEVELは呼び出し側で日ループの前に決めた段階（全部の日で同じ）
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Sub fChkJ2020AutoNext(ByVal wkTeian As TENAOSI.tblTEIAN, ByRef wkARI As INMSet()(), ByVal wkDay As Integer, ByVal wkTENALEVEL As Integer)
        If wkTeian.intSJ = 1 Then
            With Define.JUGYO(wkTeian.intNum).CRLT(0)
                FCJTHR2020Auto(wkTeian, wkDay, fTeianLEN(wkTeian), wkARI, wkTeian.intNum, .intC, .intR, .intL, .intT, wkTeian.intJnum, wkTeian.intKnum)
            End With
        Else
            With Define.Sentaku(wkTeian.intNum)
                ' Each of the four arrays is the part intJnum's entry in the group's class, room,
                ' lesson and teacher dictionaries.
                FCSTHR2020AutoNext(wkTeian, wkDay, fTeianLEN(wkTeian), wkARI, wkTeian.intNum, wkTeian.intJnum, wkTeian.intKnum,
                                   .JCCdict(wkTeian.intJnum), .JRRdict(wkTeian.intJnum), .JLLdict(wkTeian.intJnum), .JTTdict(wkTeian.intJnum))
            End With
        End If
    End Sub

End Module
