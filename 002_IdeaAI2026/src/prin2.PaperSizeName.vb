' Maps an integer paper-size code to a display label, mostly in Japanese, that gives the paper
' name with its size in inches or millimetres. Fixed codes are matched in one Select Case. Any
' other code falls back to the name of the matching System.Drawing.Printing.PaperKind member. A
' code with no match gets the same label that code 0 returns.
Imports System.Drawing.Printing

Module prin2


    ''' <summary>
    ''' Each listed case returns at once, so the order of the cases does not change the result, and
    ''' codes 13 and 173 share one label. psize is only read, so the caller's variable stays
    ''' unchanged even though it is passed ByRef.
    ''' </summary>
    Public Function yoshiName(ByRef psize As Integer) As String
        Dim r As String = ""
        Select Case psize
            Case 1 : r = "レター 8 1/2 x 11 インチ" : Return (r)
            Case 2 : r = "レター スモール 8 1/2 x 11 インチ" : Return (r)
            Case 3 : r = "タブロイド 11 x 17 インチ" : Return (r)
            Case 4 : r = "レジャー 17 x 11 インチ" : Return (r)
            Case 5 : r = "リーガル 8 1/2 x 14 インチ" : Return (r)
            Case 6 : r = "ステートメント 5 1/2 x 8 1/2 インチ" : Return (r)
            Case 7 : r = "エグゼクティブ 7 1/2 x 10 1/2 インチ" : Return (r)
            Case 66 : r = "A2 420 x 594 mm" : Return (r)
            Case 517 : r = "A3ノビ 329 x 483 mm" : Return (r)
            Case 8 : r = "A3 297 x 420 mm" : Return (r)
            Case 63 : r = "A3 Extra 322 x 445 mm" : Return (r)
            Case 68 : r = "A3 上質横長 322 x 445 mm" : Return (r)
            Case 76 : r = "A3横 420 x 297 mm" : Return (r)
            Case 9 : r = "A4 210 x 297 mm" : Return (r)
            Case 10 : r = "A4 Small 210 x 297 mm" : Return (r)
            Case 53 : r = "A4 Extra 236 x 322 mm" : Return (r)
            Case 11 : r = "A5 148 x 210 mm" : Return (r)
            Case 12 : r = "B4 257 x 364 mm" : Return (r)
            Case 13, 173 : r = "B5 182 x 257 mm" : Return (r)
            Case 14 : r = "フォリオ 8 1/2 x 13 インチ" : Return (r)
            Case 15 : r = "クォート 215 x 275 mm" : Return (r)
            Case 16 : r = "10 x 14 インチ" : Return (r)
            Case 17 : r = "11 x 17 インチ" : Return (r)
            Case 18 : r = "ノート 8 1/2 x 11 インチ" : Return (r)
            Case 19 : r = "封筒 #9 3 7/8 x 8 7/8 インチ" : Return (r)
            Case 20 : r = "封筒 #10 4 1/8 x 9 1/2 インチ" : Return (r)
            Case 21 : r = "封筒 #11 4 1/2 x 10 3/8 インチ" : Return (r)
            Case 22 : r = "封筒 #12 4 1/2 x 11 インチ" : Return (r)
            Case 23 : r = "封筒 #14 5 x 11 1/2 インチ" : Return (r)
            Case 24 : r = "C サイズ シート" : Return (r)
            Case 25 : r = "D サイズ シート" : Return (r)
            Case 26 : r = "E サイズ シート" : Return (r)
            Case 27 : r = "封筒 DL 110 x 220 mm" : Return (r)
            Case 29 : r = "封筒 C3 324 x 458 mm" : Return (r)
            Case 30 : r = "封筒 C4 229 x 324 mm" : Return (r)
            Case 28 : r = "封筒 C5 162 x 229 mm" : Return (r)
            Case 31 : r = "封筒 C6 114 x 162 mm" : Return (r)
            Case 32 : r = "封筒 C65 114 x 229 mm" : Return (r)
            Case 33 : r = "封筒 B4 250 x 353 mm" : Return (r)
            Case 34 : r = "封筒 B5 176 x 250 mm" : Return (r)
            Case 35 : r = "封筒 B6 176 x 125 mm" : Return (r)
            Case 36 : r = "封筒 110 x 230 mm" : Return (r)
            Case 37 : r = "封筒 Monarch 3 7/8 x 7 1/2 インチ" : Return (r)
            Case 38 : r = "封筒 3 5/8 x 6 1/2 インチ" : Return (r)
            Case 39 : r = "U.S. スタンダード ファンフォールド 14 7/8 x 11 インチ" : Return (r)
            Case 40 : r = "ドイツ スタンダード ファンフォールド 8 1/2 x 12 インチ" : Return (r)
            Case 41 : r = "ドイツ リーガル ファンフォールド 8 1/2 x 13 インチ" : Return (r)
            ' Code 0 returns the same label used for unmatched codes, so the returned text alone
            ' cannot tell the two apart.
            Case 0 : r = "ユーザー定義のサイズ" : Return (r)
            Case 43 : r = "はがき　100×148mm" : Return (r)
            Case 263 : r = "Commercial (10 4.125×9.5ｲﾝﾁ)" : Return (r)
            Case 260 : r = "Government Legal 8.5×13.0ｲﾝﾁ" : Return (r)
            Case 261 : r = "Government Letter 8.0×10.5ｲﾝﾁ" : Return (r)
            Case 262 : r = "F4　(210×330mm)" : Return (r)
            Case Else
                Try
                    ' For an unlisted code that equals a PaperKind member, GetName returns that
                    ' member's English identifier instead of a Japanese label. For a value
                    ' matching no member it returns Nothing, which the next line replaces.
                    r = [Enum].GetName(GetType(PaperKind), psize)
                    If r Is Nothing Then r = "ユーザー定義のサイズ"
                Catch ex As Exception
                    ' Exit Select skips the Return below and jumps past End Select to the fallback
                    ' assignment.
                    r = "ユーザー定義のサイズ"
                    Exit Select
                End Try
                Return (r)
        End Select
        ' Only the Catch path reaches this line, because every other path has already returned.
        r = "ユーザー定義のサイズ"
        Return r
    End Function




End Module
