' Provides a dialog that writes the selected output settings to a text file. The shared Instance
' property hands out one form and builds a new one once the previous form has been disposed. On
' export, each checked section is fetched as text from prin, and the sections are joined with line
' breaks. The result is written in Shift_JIS, and its non-empty lines are counted for the
' completion message.
Option Explicit On

Imports IdeaAI2026
Imports System.Windows.Forms
Imports System.Text
Imports System.IO

Public Class PrnSetExport

    Private Shared _instance As PrnSetExport

    Public Shared ReadOnly Property Instance() As PrnSetExport
        Get
            ' A closed form is disposed, so a new form must be created instead of returning the
            ' old reference.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New PrnSetExport()
            End If
            Return _instance
        End Get
    End Property


#Region "Form Event"

    Private Sub ButtonExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExport.Click
        ' ************************************************
        ' 処理説明 : 出力設定をエクスポートする
        ' 引    数 : ByVal  sender  As System.Object : 
        '          : ByVal  e       As System.EventArgs : 
        ' 作 成 日 : 2025-04-21
        ' ************************************************
        Dim strFilePathName As String = ""

        Dim intMode As Integer
        Dim strTitle As String = ""
        intMode = -5

        ' The path is asked for before the checkboxes are tested, so the user may pick a path and
        ' only then be told that no section is checked; an empty path skips the export silently.
        strFilePathName = fstrGetPathName(intMode, strTitle)
        If Not (CheckB_Print.Checked OrElse CheckB_CSVOUT.Checked OrElse CheckB_HTML.Checked OrElse CheckB_BMPPublish.Checked) Then
            MessageBox.Show(mdi2020.Instance, "どれか一つにチェックを入れてからエクスポートしてください。", "エクスポート")
            Exit Sub
        End If

        If strFilePathName <> "" Then
            Try
                ' 印刷用
                Dim strExportSetText As String = ""
                Dim strBuff As String = ""
                Dim cnt As Integer = 0
                If CheckB_Print.Checked Then
                    strExportSetText = prin.GetStringRegPrin()
                End If
                ' A line break is appended only once some text exists, so unchecked or empty
                ' leading sections leave no blank lines at the start.
                If strExportSetText <> "" Then
                    strExportSetText = strExportSetText + vbCrLf
                End If

                If CheckB_CSVOUT.Checked Then
                    strBuff = prin.GetStringRegCSVOUT()
                    If strBuff <> "" Then
                        strExportSetText = strExportSetText + strBuff
                    End If
                End If

                If strExportSetText <> "" Then
                    strExportSetText = strExportSetText + vbCrLf
                End If

                If CheckB_HTML.Checked Then
                    strBuff = prin.GetStringRegHTML()
                    If strBuff <> "" Then
                        strExportSetText = strExportSetText + strBuff
                    End If
                End If

                If strExportSetText <> "" Then
                    strExportSetText = strExportSetText + vbCrLf
                End If

                If CheckB_BMPPublish.Checked Then
                    strBuff = prin.GetStringRegBMPPublish()
                    If strBuff <> "" Then
                        strExportSetText = strExportSetText + strBuff
                    End If
                End If

                Try
                    ' Passing False overwrites any existing file instead of appending to it;
                    ' WriteLine also adds a final line break.
                    Dim objBr As New StreamWriter(strFilePathName, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    objBr.WriteLine(strExportSetText)
                    objBr.Close()

                    'カウント
                    Dim Extract = New List(Of String)
                    If strExportSetText <> "" Then
                        ' Removing LF, splitting on CR and dropping empty entries counts only
                        ' non-blank lines: "a\r\nb\r\n\r\nc" becomes a, b, empty, c, which gives
                        ' 3.
                        Extract.AddRange(strExportSetText.Replace(vbLf, "").Split(vbCr))
                        Extract.RemoveAll(Function(wkinside As String) wkinside = "")
                        cnt = Extract.Count
                    End If
                Catch ex As Exception
                    MessageBox.Show(mdi2020.Instance, ex.Message, "エクスポート")
                    Exit Sub
                End Try
                ' If writing throws, the inner Catch shows the error and this message is not shown.
                MessageBox.Show(mdi2020.Instance, "エクスポートが完了しました。" & vbCrLf & "データ行数：" & cnt.ToString, "エクスポート")
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closing disposes the form, so the next Instance call builds a fresh one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
#End Region



End Class
