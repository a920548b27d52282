' Packs a grid of counts into text and unpacks it: two digits per cell, a dash after each row,
' then a "CJ" trailer repeating row 0 for columns 0 to 16.
Imports System.Math
Imports System.Text.Encoding
Imports Microsoft.VisualBasic.FileIO
Imports System.Threading.Thread

Partial Module ketugou

    '考課データ圧縮データを展開
    Public Function fstrMiNMExpand(inST As String) As Define.tbl1416
        Dim i, j As Short
        Dim cnt As Short = 1
        Dim rtnTBL As Define.tbl1416

        rtnTBL.Initialize()

        ' Errors such as out-of-range cells are skipped, so those cells stay zero.
        On Error Resume Next

        For i = 0 To 12
            For j = 0 To 16
                rtnTBL.iNM(i, j) = 0
            Next
        Next

        For i = 0 To MintDay
            For j = 0 To MintHour
                ' Val gives 0 for blank or non-numeric text, so a short string fills zeros.
                rtnTBL.iNM(i, j) = CInt(Val(Mid(inST, cnt, 2)))
                cnt = cnt + 2
            Next
            ' Steps over the one-character row separator.
            cnt = cnt + 1
        Next

        Dim wkst As String

        ' The trailer is "CJ" plus 17 two-digit fields, 36 characters, and overrides row 0.
        wkst = Right(inST, 36)
        If Left(wkst, 2) = "CJ" Then
            cnt = 3
            For j = 0 To 16
                rtnTBL.iNM(0, j) = CInt(Val(Mid(wkst, cnt, 2)))
                cnt = cnt + 2
            Next
        End If

        Err.Clear()
        Return rtnTBL
    End Function
    '考課データ圧縮データを作成
    Public Function fstrMiNMComp(ByRef InTBL(,) As Integer) As String
        Dim i, j As Integer
        Dim rtnst As String = ""

        For i = 0 To MintDay
            For j = 0 To MintHour
                ' Pads to two digits, e.g. 7 becomes "07", matching the reader's fixed width.
                rtnst = rtnst & String.Format("{0:00}", InTBL(i, j))
            Next
            rtnst = rtnst & "-"
        Next
        rtnst = rtnst & "CJ"
        For j = 0 To 16
            rtnst = rtnst & String.Format("{0:00}", InTBL(0, j))
        Next
        Return rtnst
    End Function
    '考課データ圧縮データを作成
    Public Function fstrMiNMComp(ByRef InTBL As Define.tbl1416) As String
        Dim i, j As Integer
        Dim rtnst As String = ""

        For i = 0 To MintDay
            For j = 0 To MintHour
                ' Same layout as the array overload, so both expand identically.
                rtnst = rtnst & String.Format("{0:00}", InTBL.iNM(i, j))
            Next
            rtnst = rtnst & "-"
        Next
        rtnst = rtnst & "CJ"
        For j = 0 To 16
            rtnst = rtnst & String.Format("{0:00}", InTBL.iNM(0, j))
        Next
        Return rtnst
    End Function
End Module
