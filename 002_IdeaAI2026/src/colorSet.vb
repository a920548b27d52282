Option Strict Off
Option Explicit On

''' <summary>
''' 色（lngColor）と印刷順（intPRTJun）を、オプション表 iOPT の 0 行目の空き列に入れて
''' ファイルへ運ぶ。fstriNMComp は 0 行目の 0～16 列を "CJ" の後ろに必ず書き、
''' fstriNMExpand が読み戻すので、列 9～16 は曜日・時限の数に関係なく残る。
''' 1 マスは 2 桁（0～99）なので、値は 100 進で分けて入れる。
'''   列 9～13 : 色の絶対値（下位から 100 進 5 桁）
'''   列 14    : 色が負（システム色）なら 1
'''   列 15～16: 印刷順（下位から 100 進 2 桁）
''' ol～ は保存の前（出力）、il～ は読込の後（入力）に呼ぶ。～2 は選択授業の Integer(,) 版。
''' </summary>
Module colorSet

    ''' <summary>
    ''' The highest column written is JUN_COL + JUN_DIGITS - 1 = 16, which is what both bound checks
    ''' compare against.
    ''' </summary>
    Private Const COLOR_COL As Integer = 9
    Private Const COLOR_DIGITS As Integer = 5
    Private Const SIGN_COL As Integer = 14
    Private Const JUN_COL As Integer = 15
    Private Const JUN_DIGITS As Integer = 2

    '出力：色と印刷順を iOPT に書き込む
    Public Sub olColorJunCONV(ByRef iOPT As tbl1416, ByVal lngColor As Integer, ByVal intPRTJun As Integer)
        olColorJunCONV(iOPT.iNM, lngColor, intPRTJun)
    End Sub

    Public Sub olColorJunCONV(ByRef iOPT(,) As Integer, ByVal lngColor As Integer, ByVal intPRTJun As Integer)
        ' An array with fewer than 17 columns is left untouched, so nothing is written.
        If iOPT Is Nothing OrElse iOPT.GetUpperBound(1) < JUN_COL + JUN_DIGITS - 1 Then Exit Sub
        ' The value is widened to Long before Abs, so Integer.MinValue does not overflow.
        Dim v As Long = Math.Abs(CLng(lngColor))
        For i As Integer = 0 To COLOR_DIGITS - 1
            ' Example: 16777215 is written as 15, 72, 77, 16, 0 in columns 9 to 13, lowest pair
            ' first.
            iOPT(0, COLOR_COL + i) = CInt(v Mod 100)
            v \= 100
        Next i
        iOPT(0, SIGN_COL) = If(lngColor < 0, 1, 0)
        ' Two base-100 digits hold at most 9999, so larger print orders are stored as 9999 (99,
        ' 99) and negative ones as 0.
        Dim j As Integer = Math.Max(0, Math.Min(intPRTJun, 9999))
        For i As Integer = 0 To JUN_DIGITS - 1
            iOPT(0, JUN_COL + i) = j Mod 100
            j \= 100
        Next i
    End Sub

    '入力：iOPT から色と印刷順を読み出す
    Public Sub ilColorJunCONV(ByRef iOPT As tbl1416, ByRef lngColor As Integer, ByRef intPRTJun As Integer)
        ilColorJunCONV2(iOPT.iNM, lngColor, intPRTJun)
    End Sub

    Public Sub ilColorJunCONV(ByRef iOPT(,) As Integer, ByRef lngColor As Integer, ByRef intPRTJun As Integer)
        ilColorJunCONV2(iOPT, lngColor, intPRTJun)
    End Sub

    Public Sub ilColorJunCONV2(ByRef iOPT(,) As Integer, ByRef lngColor As Integer, ByRef intPRTJun As Integer)
        ' When the array is too narrow, lngColor and intPRTJun keep the values the caller passed
        ' in.
        If iOPT Is Nothing OrElse iOPT.GetUpperBound(1) < JUN_COL + JUN_DIGITS - 1 Then Exit Sub
        Dim v As Long = 0
        ' The digits are read from column 13 down to 9, which undoes the low-first order used when
        ' writing.
        For i As Integer = COLOR_DIGITS - 1 To 0 Step -1
            v = v * 100 + iOPT(0, COLOR_COL + i)
        Next i
        ' Only an exact 1 marks the colour as negative; any other value in column 14 reads as
        ' positive.
        If iOPT(0, SIGN_COL) = 1 Then v = -v
        ' Five digits can reach 9999999999, beyond the Integer range, so the result is clamped
        ' instead of overflowing in CInt.
        lngColor = CInt(Math.Max(Math.Min(v, Integer.MaxValue), Integer.MinValue))
        Dim j As Integer = 0
        For i As Integer = JUN_DIGITS - 1 To 0 Step -1
            j = j * 100 + iOPT(0, JUN_COL + i)
        Next i
        intPRTJun = j
    End Sub

End Module
