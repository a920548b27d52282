Option Strict Off
Option Explicit On

''' <summary>科目・教室・先生の詳細ウインドウ（frmLessonS・frmRoomS・frmTeachS）が共に使う手順。</summary>
Module basDetailS

    ''' <summary>
    ''' 前へ・次へ。入力中の欄を確定してから、n 番（最後の次は最初、最初の前は最後）を gintNO に置いて
    ''' ウインドウを読み込み直す。last が 0 以下なら何もしない。
    ''' </summary>
    Friend Sub StepTo(ByVal n As Integer, ByVal last As Integer, ByRef gintNO As Integer, ByVal leave As Action, ByVal reload As Action)
        ' With no items, leave is not called and gintNO stays as it was.
        If last <= 0 Then Exit Sub
        ' leave runs while gintNO still points at the current item, so pending input is stored
        ' under that item and not the next one.
        leave()
        ' For example, last = 5: n = 6 gives 1 and n = 0 gives 5. Values further out go to the
        ' ends, not by modulo, so n = 8 also gives 1.
        If n > last Then
            gintNO = 1
        ElseIf n < 1 Then
            gintNO = last
        Else
            gintNO = n
        End If
        reload()
    End Sub

    ''' <summary>一手戻しの記録を取る: 手数を進め、record でその表の写しを取る（sItteL(lNO) など。変える前に呼ぶ）。</summary>
    Friend Sub ItteNext(ByVal record As Action)
        TesuCNT = TesuCNT + 1
        ItteCount = ItteCount + 1
        record()
    End Sub

    ''' <summary>一手戻し（redo = False）とやり直し（redo = True）。走っている間の二度目と、致命的エラーの後は何もしない。</summary>
    Friend Sub ItteStep(ByVal redo As Boolean)
        ' Static keeps busy across calls; Finally resets it, so an exception in the undo routines
        ' does not block later undo and redo.
        Static busy As Boolean
        If busy = True Then Exit Sub
        If gintDAME > 0 Then Exit Sub
        busy = True
        Try
            If redo Then
                Call sItteModosiUndo(True)
            Else
                Call sItteModosi(True)
            End If
        Finally
            busy = False
        End Try
    End Sub
End Module
