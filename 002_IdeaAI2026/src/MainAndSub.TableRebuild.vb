Option Strict Off
Option Explicit On

Partial Module MainAndSub

    ''' <summary>
    ''' 今の時間割を作り直す。クラス・教室・科目・先生の表（In～2020）を空にし、駒数
    ''' gintKOMA と残り駒数 gintNOKORI を 0 に戻してから、授業（SETAllJUGYOSub）と選択授業
    ''' （SETAllSJYUSub）の置かれた曜日・時限（intDnum, intHnum）を表に置き直して数え直す。
    ''' bolConv が True なら残り駒の一覧（NOKORI）も作り直す（sJSSETNOKORI）。
    ''' </summary>
    Public Sub sJSSETALL(Optional ByVal bolConv As Boolean = True)
        ' 表の大きさを今の件数に合わせてから、全部のマスを空にする
        If InClass2020 Is Nothing OrElse InClass2020.Length < gintClass + 2 Then ReDim Preserve InClass2020(gintClass + 1)
        ' Each table keeps slots 0 to count+1, which is why the length is tested against count+2;
        ' ReDim Preserve here only grows a table, so one that is already larger keeps its size.
        If InRoom2020 Is Nothing OrElse InRoom2020.Length < gintRoom + 2 Then ReDim Preserve InRoom2020(gintRoom + 1)
        If InLesson2020 Is Nothing OrElse InLesson2020.Length < gintLesson + 2 Then ReDim Preserve InLesson2020(gintLesson + 1)
        If InTeach2020 Is Nothing OrElse InTeach2020.Length < gintTeach + 2 Then ReDim Preserve InTeach2020(gintTeach + 1)
        ReDimIN()

        ' Both counts are zeroed before the lessons and option lessons are placed again, so the
        ' two calls that follow start from 0.
        gintKOMA = 0
        gintNOKORI = 0
        SETAllJUGYOSub()
        SETAllSJYUSub()

        ' gintNOKORISJ is set only inside sJSSETNOKORI, so with bolConv False it keeps its earlier
        ' value.
        If bolConv Then sJSSETNOKORI()
    End Sub

    ''' <summary>
    ''' 残り駒（置かれていない駒のまとまり）の一覧 NOKORI を作り直す。NOKORI(0).intNum が件数で、
    ''' 1 から並ぶ。選択授業は、その駒に○のある行ごとに 1 件（intJ が行番号）。intTesu は前の
    ''' 一覧にあった駒ならその値を引き継ぎ、新しく残り駒になったものは今の手数（TesuCNT）。
    ''' 作り終えたときの gintNOKORI を gintNOKORISJ に覚える。
    ''' </summary>
    Public Sub sJSSETNOKORI()
        Dim lst As New List(Of AIgogo.tblNOKORI)
        Dim old() As AIgogo.tblNOKORI = NOKORI
        Dim wI As Integer, wJ As Integer, wR As Integer, wK As Integer

        For wI = 1 To gintJyugyo
            With JUGYO(wI)
                ' A lesson whose first link has no class or no subject contributes no remaining
                ' entries.
                If .CRLT(0).intC = 0 Or .CRLT(0).intL = 0 Then Continue For
                For wJ = 1 To .numMAX
                    ' As in sCountKOMA, only periods whose intKnum equals intJnum start an entry,
                    ' and the next check skips those that already have a day or hour.
                    If .intNKJH(wJ).intKnum <> .intNKJH(wJ).intJnum Then Continue For
                    If .intDnum(wJ) <> 0 OrElse .intHnum(wJ) <> 0 Then Continue For
                    Dim n As New AIgogo.tblNOKORI
                    n.Ktype = 0
                    n.intNum = wI
                    n.intJnum = .intNKJH(wJ).intJnum
                    n.intKnum = .intNKJH(wJ).intKnum
                    ' intLEN counts the periods sharing this intJnum; e.g. three periods with
                    ' intJnum 2 give intLEN 3.
                    For wK = 1 To .numMAX
                        If .intNKJH(wK).intJnum = n.intJnum Then n.intLEN += 1
                    Next wK
                    ' intJ 0 marks a plain lesson; option entries store their link row here
                    ' instead.
                    n.intJ = 0
                    n.intC = .CRLT(0).intC : n.intR = .CRLT(0).intR : n.intL = .CRLT(0).intL : n.intT = .CRLT(0).intT
                    lst.Add(n)
                Next wJ
            End With
        Next wI

        For wI = 1 To gintSJyugyo
            With Sentaku(wI)
                If .intCRLTMAX <= 0 Then Continue For
                For wJ = 1 To .numMAX
                    If .intNKJH(wJ).intKnum <> .intNKJH(wJ).intJnum Then Continue For
                    If .intDnum(wJ) <> 0 OrElse .intHnum(wJ) <> 0 Then Continue For
                    Dim iLen As Integer = 0
                    For wK = 1 To .numMAX
                        If .intNKJH(wK).intJnum = .intNKJH(wJ).intJnum Then iLen += 1
                    Next wK
                    For wR = 1 To .intCRLTMAX
                        ' jFlg is read by 0-based position, so period wJ checks character wJ-1; a
                        ' missing or short flag string skips the row, e.g. period 3 with a
                        ' two-character jFlg.
                        If .CRLT(wR).jFlg Is Nothing OrElse .CRLT(wR).jFlg.Length < wJ OrElse .CRLT(wR).jFlg(wJ - 1) <> "○"c Then Continue For
                        Dim n As New AIgogo.tblNOKORI
                        n.Ktype = 1
                        n.intNum = wI
                        n.intJnum = .intNKJH(wJ).intJnum
                        n.intKnum = .intNKJH(wJ).intKnum
                        n.intLEN = iLen
                        n.intJ = wR
                        n.intC = .CRLT(wR).intC : n.intR = .CRLT(wR).intR : n.intL = .CRLT(wR).intL : n.intT = .CRLT(wR).intT
                        lst.Add(n)
                    Next wR
                Next wJ
            End With
        Next wI

        ' 手数：前の一覧にあったものは引き継ぎ、新しいものは今の手数
        For wK = 0 To lst.Count - 1
            Dim n As AIgogo.tblNOKORI = lst(wK)
            n.intTesu = TesuCNT
            If old IsNot Nothing AndAlso old.Length > 0 Then
                ' old(0).intNum holds the previous count; Math.Min keeps the scan inside the old
                ' array if that count is larger than its length allows.
                For wR = 1 To Math.Min(old(0).intNum, old.Length - 1)
                    If old(wR).Ktype = n.Ktype AndAlso old(wR).intNum = n.intNum AndAlso old(wR).intJnum = n.intJnum AndAlso old(wR).intJ = n.intJ Then
                        n.intTesu = old(wR).intTesu
                        Exit For
                    End If
                Next wR
            End If
            ' The entry is written back so that the updated intTesu is kept in the list.
            lst(wK) = n
        Next wK

        ' The array has lst.Count+2 slots: slot 0 holds the count, entries go in 1 to Count, and
        ' the last slot stays empty.
        Dim wNOKORI(lst.Count + 1) As AIgogo.tblNOKORI
        For wK = 0 To lst.Count - 1
            wNOKORI(wK + 1) = lst(wK)
        Next wK
        wNOKORI(0).intNum = lst.Count
        NOKORI = wNOKORI
        gintNOKORISJ = gintNOKORI
    End Sub

End Module
