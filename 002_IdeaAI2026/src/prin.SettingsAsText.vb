' Moves the program's print, CSV-output, HTML and BMP-publish settings between the registry and
' plain text. SaveSetting stores HTML values under HKEY_CURRENT_USER\Software\VB and VBA Program
' Settings\ideaAI2026T, the same root that GetStringFromReg_PrintCSVOUT reads. The reader turns
' one subkey into lines of the form section,name,value, and the GetStringReg functions join
' several subkeys' lines with CrLf. GetRegFromString_PrintCSVOUT parses that same line format from
' a Shift-JIS file and writes each line back as a string value, so exported text can be imported
' again.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Module prin
	
	''' <summary>
	''' Every value is stored as a string, with the integers passed through CStr, so anything
	''' reading them back gets text and must convert it.
	''' </summary>
	Public Sub subSetHTMLReg()
		SaveSetting("ideaAI2026T", "HTML", "Size", gstrHTMLSize)
		SaveSetting("ideaAI2026T", "HTML", "home", gstrHTMLHome)
		SaveSetting("ideaAI2026T", "HTML", "FRAME", CStr(gintFRAME))
		SaveSetting("ideaAI2026T", "HTML", "HSenflg", CStr(gintHSenflg))
		SaveSetting("ideaAI2026T", "HTML", "HSenClsflg", CStr(gintHSenClsflg))
	End Sub
	
    '現在レジストリに格納されてる印刷条件を読み込みます【p0】
    Public Function GetStringRegPrin() As String
        Dim strReadPrintr As String = ""

        Dim strReadPrinttmp As String = ""
        Try
            ' The base Print subkey comes first, then Print0 through Print6. Empty sections add no
            ' blank line: if only Print and Print2 exist, the result is their lines joined by a
            ' single CrLf.
            strReadPrintr = GetStringFromReg_PrintCSVOUT("Print")

            For inti As Integer = 0 To 6

                strReadPrinttmp = GetStringFromReg_PrintCSVOUT("Print" & inti.ToString)
                If strReadPrinttmp <> "" Then
                    strReadPrintr = strReadPrintr & ControlChars.CrLf & strReadPrinttmp
                End If
            Next inti
        Catch ex As Exception
            'エラー処理
        End Try
        Return strReadPrintr

    End Function

    '現在レジストリに格納されてるCSV出力条件を読み込みます【p1】
    Public Function GetStringRegCSVOUT() As String
        Dim strReadRegistryc As String = ""
        Dim strReadRegistryctmp As String = ""
        Try
            strReadRegistryc = GetStringFromReg_PrintCSVOUT("CSVOUT")

            ' For each index the CSVOUT section comes before the matching GAKUJI section, giving
            ' the order CSVOUT, CSVOUT0, GAKUJI0, CSVOUT1, GAKUJI1 and so on up to index 6.
            For inti As Integer = 0 To 6
                strReadRegistryctmp = GetStringFromReg_PrintCSVOUT("CSVOUT" & inti.ToString)
                If strReadRegistryctmp <> "" Then
                    strReadRegistryc = strReadRegistryc & ControlChars.CrLf & strReadRegistryctmp
                End If
                strReadRegistryctmp = GetStringFromReg_PrintCSVOUT("GAKUJI" & inti.ToString)
                If strReadRegistryctmp <> "" Then
                    strReadRegistryc = strReadRegistryc & ControlChars.CrLf & strReadRegistryctmp
                End If
            Next
        Catch ex As Exception
            'エラー処理
        End Try
        Return strReadRegistryc

    End Function

    '現在レジストリに格納されてるHTML出力条件を読み込みます【p2】
    Public Function GetStringRegHTML() As String
        Dim strReadRegistryh As String = ""
        Try
            ' Only the single HTML subkey is read here; no numbered sections follow it.
            strReadRegistryh = GetStringFromReg_PrintCSVOUT("HTML")

        Catch ex As Exception
            'エラー処理
        End Try
        Return strReadRegistryh

    End Function

    '現在レジストリに格納されてる公開BMPを読み込みます【p2】
    Public Function GetStringRegBMPPublish() As String
        Dim strReadRegistryp As String = ""
        Try
            strReadRegistryp = GetStringFromReg_PrintCSVOUT("BMPPublish")

        Catch ex As Exception
            'エラー処理
        End Try
        Return strReadRegistryp

    End Function

    'レジストリを読み込みします【p3】
    Public Function GetStringFromReg_PrintCSVOUT(ByVal targetstr As String) As String

        Dim strReadRegistry As String = ""

        Try
            Dim regkey As RegistryKey

            'キーを開く
            regkey = Registry.CurrentUser.OpenSubKey(
                            "Software\VB and VBA Program Settings\ideaAI2026T")

            ' If the application key does not exist, regkey is Nothing and the call below throws.
            ' The inner Catch absorbs that, so an empty string is returned.
            Try
                '対象のキーを開く
                Using regkeyPrint As RegistryKey = regkey.OpenSubKey(targetstr)

                If regkeyPrint IsNot Nothing Then
                    Dim NameList As String() = regkeyPrint.GetValueNames()

                    If NameList IsNot Nothing AndAlso NameList.Length > 0 Then
                        '対象のキーの中のName一覧を取得する
                        For i As Integer = 0 To NameList.Length - 1
                            ' Only the first pair has no leading CrLf, so CrLf separates lines
                            ' without ending the text. For example, names Size and home under HTML
                            ' give HTML,Size,<value> then CrLf then HTML,home,<value>.
                            If i = 0 Then
                                strReadRegistry = strReadRegistry & targetstr & "," & NameList(i) & "," &
                                                regkeyPrint.GetValue(NameList(i))
                            Else
                                strReadRegistry = strReadRegistry & ControlChars.CrLf & targetstr & "," &
                                                NameList(i) & "," & regkeyPrint.GetValue(NameList(i))
                            End If
                        Next
                    End If
                End If
                End Using
            Catch ex2 As Exception
                'エラー処理
            Finally
                ' Closing in Finally releases the root key whether or not reading the subkey
                ' failed.
                If regkey IsNot Nothing Then regkey.Close()
            End Try

        Catch ex As Exception
            'エラー処理
        End Try
        Return strReadRegistry
    End Function

    '保存ファイルからレグストリ設定をします【p4】
    Public Function GetRegFromString_PrintCSVOUT() As String

        Try
            Dim flt As Integer = 5
            Dim filename As String
            Dim fname As String = ""
            ' Nothing is read or written unless a non-empty path comes back.
            filename = fstrGetPathName(flt, fname)
            If filename <> "" Then

                Dim stream As String
                Using sr As New System.IO.StreamReader(filename, System.Text.Encoding.GetEncoding("shift_jis"),
                                                     False, 1)
                    stream = sr.ReadToEnd()
                End Using
                ' Removing LF and then splitting on CR turns CrLf-separated text into one entry
                ' per line, matching what the reader functions produce.
                Dim arr As String() = stream.Replace(vbLf, "").Split(vbCr)

                Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(
                                               "Software\VB and VBA Program Settings\ideaAI2026T")

                Dim intC As Integer = 0
                Try
                    If arr IsNot Nothing AndAlso arr.Length > 0 Then
                        For i As Integer = 0 To arr.Length - 1
                            Dim cp As String() = arr(i).Split(",")
                            Try
                                ' Lines with fewer than three fields, including blank lines, are
                                ' skipped without counting an error, and any fields after the
                                ' third are ignored. For example, Print,Size,A4 writes value Size
                                ' = A4 under subkey Print and creates that subkey if needed.
                                If cp.Length > 2 Then
                                    Using regkeyw As RegistryKey = regkey.CreateSubKey(cp(0))
                                    regkeyw.SetValue(cp(1), cp(2))
                                    End Using
                                End If
                            Catch ex2 As Exception
                                ' A failure on one line is counted and the loop moves on, so the
                                ' remaining lines are still written.
                                intC += 1
                            End Try

                        Next
                    End If
                Catch ex As Exception
                    intC += 1
                End Try
                regkey.Close()

                ' The count covers only lines whose write threw; zero means every line with at
                ' least three fields was written.
                MessageBox.Show(mdi2020.Instance, "インポートが終了しました。" & ControlChars.CrLf &
                                "エラー数：" & intC.ToString, "インポート")
            End If

        Catch ex As Exception
            'エラー処理
        End Try

    End Function



End Module
