''' <summary>
''' Path helpers built on System.IO.
''' </summary>
Module basCommon
    Public Function FileExists(ByVal strPathName As String) As Boolean
        ' An empty path returns False before GetDirectoryName runs; both the parent directory and
        ' the file must exist.
        If strPathName <> "" AndAlso _
            IO.Directory.Exists(IO.Path.GetDirectoryName(strPathName)) AndAlso _
            IO.File.Exists(strPathName) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub SeparatePathAndFileName(
        ByRef FullPath As String,
        Optional ByRef Path As String = "",
        Optional ByRef FileName As String = ""
    )
        ' For example, C:\a\b.txt gives FileName b.txt and Path C:\a.
        FileName = IO.Path.GetFileName(FullPath)
        Path = IO.Path.GetDirectoryName(FullPath)
    End Sub
End Module
