' Keeps module-level flags and OpenVerify, which runs two parallel passes over index ranges set by
' Define values and returns a status code.
Partial Public Module FileInOut2
  ' 保存中・読込中フラグ（funPutIdexFile / funGetIdexFile / subFH の再入防止）
  Private xp As Boolean
  Private mflgFromFILE As Boolean
  Private OpenFLGxsubFH As Boolean
  Public Function OpenVerify() As Integer
    Dim rtn As Integer = 0
    ' Default options, so neither loop caps its parallelism; Parallel.For's upper bound is
    ' exclusive, hence the +1 making each range inclusive.
    Dim po As ParallelOptions = New ParallelOptions


    '必修時間割ループ
    Parallel.For(1, Define.gintJyugyo + 1, po, Sub(i)
                                                 'クラス用時間割チェック

                                               End Sub)


    '必修時間割ループ
    Parallel.For(0, Define.gintSJyugyo + 1, po, Sub(i)
                                                  'クラス用時間割チェック
                                                  '(選択制)
                                                  '(科目数0は除外※)

                                                End Sub)






    ' Neither loop changes rtn, so this is always 0.
    Return rtn

  End Function


End Module
