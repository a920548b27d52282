' Prepares each 定義.Sentaku element through S_PrepareForAI(0), and strips line breaks from strings
' with optional right padding.
Option Strict Off
Option Explicit On
Module Module1

    Public Sub SentakuPrepareAI()
        定義.Sentaku = Array.ConvertAll(定義.Sentaku, Function(wkinside)
                                                       wkinside.S_PrepareForAI(0)
                                                       Return wkinside
                                                   End Function)
    End Sub

    Public Function fstrCRcut(ByRef strIN As String,
                              Optional size As Integer = 0) As String
        If strIN = "" OrElse strIN Is Nothing Then Return ""
        ' Because strIN is ByRef, the caller's variable changes too; for example "ab" & vbCrLf
        ' with size 5 gives "ab   ".
        strIN = strIN.Replace(vbLf, "").Replace(vbCr, "")
        ' PadRight only lengthens, so longer strings are not truncated.
        If size <> 0 Then strIN = strIN.PadRight(size)
        Return strIN
    End Function
End Module
