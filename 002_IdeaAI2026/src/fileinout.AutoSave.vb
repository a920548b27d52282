' Writes automatic backups of the open data to a configured path, captures print output as text
' through a temporary file, and opens a drive root in a hidden Explorer process. subSaveAuto and
' FunTempWrite each block re-entry with a module-level flag that is set while they run. The
' backup's extension follows the current data file's extension.
Imports VB = Microsoft.VisualBasic

Imports System.IO
Imports System.Text
Imports System.Drawing.Printing

Imports System.Reflection


Partial Module fileinout

	Private ii As Boolean	'自動バックアップ中
	Public Sub subSaveAuto()
		'規定値が毎回反映される不具合対応　Adds 1.25.3.2 2025/12/22---------------
		If gintDAME > 0 Then Exit Sub
		
		Dim strFilename As String
		' When no SAVEPATH setting is stored, the backup goes to a file on the desktop.
		strFilename = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\自動バックアップ.ide")
		
		If ii = True Then Exit Sub
		
		
		' An open .idex file gives an .idex backup, and any other file gives .ide.
		If Path.GetExtension(gstrDataFileName) = ".idex" Then
			strFilename = Path.ChangeExtension(strFilename, ".idex")
		Else
			strFilename = Path.ChangeExtension(strFilename, ".ide")
		End If
		
		ii = True
		If Not Directory.Exists(Path.GetDirectoryName(strFilename)) Then
			MessageBox.Show(mdi2020.Instance, "自動バックアップ先のフォルダを参照できません。自動バックアップ先を指定しなおしてください。", "フォルダが見つかりません", MessageBoxButtons.OK)
			ii = False
			Exit Sub
		End If
		mdi2020.Instance.menuFile.Text = "自動バックアップ中"
		
		'世代
		If Not GintAutoSaveGenCurrentNum < GintAutoSaveGenNum Then GintAutoSaveGenCurrentNum = 0
		' The generation counter wraps around. With GintAutoSaveGenNum = 3 it runs 1, 2, 3, then
		' resets to 0 and becomes 1 again.
		GintAutoSaveGenCurrentNum += 1
		
		funPutIdeFile(strFilename, True)
		ii = False
		mdi2020.Instance.menuFile.Text = "ファイル(&F)"
	End Sub
	
	
	Private ij As Boolean
	Public Function FunTempWrite() As String
		
		If ij Then Return ""
		ij = True
		Try
			' Calls CDLinsatu with the printer flag set and the text-file flag cleared, then sets
			' the text-file flag and reads TempFileN as Shift-JIS text.
			prin.GBolTextFile = False
			prin.GBolPrinter = True
			prin.CDLinsatu()
			prin.GBolTextFile = True
			prin.GObjTextReader = New System.IO.StreamReader(prin.TempFileN, System.Text.Encoding.GetEncoding("shift-jis"), False)
			Dim strTemp As String = prin.GObjTextReader.ReadToEnd
			prin.GObjTextReader.Close()
			ij = False
			Return strTemp
		Catch exp As Exception
			' Any failure returns an empty string and clears the guard flag.
			If prin.GObjTextReader IsNot Nothing Then prin.GObjTextReader.Close()
			ij = False
			Return ""
		End Try
	End Function
	
	''' <summary>
	''' Returns False and shows a message only if starting Explorer throws.
	''' </summary>
	Public Function TryNETDrive(Filename As String) As Boolean
		Try
			Dim myProcesInfo As New System.Diagnostics.ProcessStartInfo
			myProcesInfo.FileName = "EXPLORER.EXE"
			myProcesInfo.WindowStyle = ProcessWindowStyle.Hidden
			myProcesInfo.Arguments = Path.GetPathRoot(Filename)
			
			' プロセスの開始
			Dim myProcess As Process =
			 System.Diagnostics.Process.Start(myProcesInfo)
			myProcess.Close()
			Return True
			
		Catch ex As Exception
			MessageBox.Show(mdi2020.Instance, "ディスクにアクセスできませんでした。" & vbCrLf & "ディスクの接続を確認してください。", "ファイルアクセスエラー")
			Return False
		End Try
	End Function
End Module
