Option Strict Off
Option Explicit On

Partial Module ketugou
	
	Public Function funGetIdexFileM(ByRef FileName As String) As Integer
		
		'=========================================================================
		'== Ｍデータ　データの読込をこの関数内で行う
		'=========================================================================
		
		Dim r As Integer
		Dim i, j, m, o As Integer
		Dim a, x As String
		Dim b() As String
		Dim c() As String
		Dim d() As Object
		
		Dim so1 As Integer

        ' Static, so it survives between calls and blocks a second load while one is running.
        ' Every exit path that is meant to allow a later load has to clear it.
        Static bolOpen As Boolean
		Dim Mang(48) As Char
		Dim strWork As String = ""
        
        
        Dim um2 As String
		
		' A call made while bolOpen is set returns 1 without touching any data. Only after the
		' guard passes does the result become 0.
		funGetIdexFileM = 1
		If bolOpen = True Then
			Exit Function
		End If
		
		bolOpen = True
		funGetIdexFileM = 0
		
		'-----------------------------------------------------------------------------------
		'ファイルを開く
		'-----------------------------------------------------------------------------------
		Do 
			Try
				'読み込みモード
				Using sr As New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
				
					'データを全て読み込む
					strWork = sr.ReadToEnd
				End Using
				'改行ごとに分割
				'UPGRADE_WARNING: Replace の動作が、Visual Basic 6.0 のアプリケーションへのアップグレード時に変わりました。 詳細についてはクリックしてください
				strWork = Replace(strWork, ChrW(34), "")
				' Split only on CRLF and keep empty entries, because every section is read by
				' fixed line offsets through k, so blank lines must stay in place. A file with
				' bare LF line ends becomes one long line and fails at the first header check.
				b = strWork.Split(New String() { vbCrLf}, StringSplitOptions.None)           
				System.GC.Collect()
			Catch ex As Exception
				bolOpen = False
				If TypeOf ex Is System.IO.FileNotFoundException Then
					funGetIdexFileM = Err.Number
					MessageBox.Show(mdi2020.Instance, "指定されたファイルが見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Function
				ElseIf TypeOf ex Is System.IO.DirectoryNotFoundException Then
					If MessageBox.Show(mdi2020.Instance, "フォルダが見つかりません。" & vbCrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
						' Yes retries the read whether or not TryNETDrive succeeds.
						If TryNETDrive(FileName) Then
							Continue Do
						Else
							' bolOpen was cleared above, so it is set again before retrying.
							bolOpen = True
							Continue Do
						End If
					Else
						MessageBox.Show(mdi2020.Instance, "パスまたはフォルダが無効です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						funGetIdexFileM = 55
						Exit Function
					End If
				ElseIf TypeOf ex Is System.IO.IOException Then
					If MessageBox.Show(mdi2020.Instance, ex.Message.ToString() & vbCrLf & "再試行しますか？", "ファイルアクセスエラー", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
						bolOpen = True
						Continue Do
					Else
						funGetIdexFileM = 55
						Exit Function
					End If
				ElseIf TypeOf ex Is System.UnauthorizedAccessException Then
					funGetIdexFileM = Err.Number
					MessageBox.Show(mdi2020.Instance, ex.Message, "ファイルアクセスエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Function
				Else
					' Exceptions without a specific branch are sorted by the VB error number that
					' the Catch sets.
					funGetIdexFileM = Err.Number
					Select Case Err.Number
						Case 61
							'ディスクがいっぱいの場合、読み込み処理を中断
							MessageBox.Show(mdi2020.Instance, "ディスクの空き容量が不足しています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Case 62
							'読み込んでいる最中にEOFに達した場合
							MessageBox.Show(mdi2020.Instance, "時間割データが壊れています。正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						Case 70
							If MessageBox.Show(mdi2020.Instance, "ディスクが準備されていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
								funGetIdexFileM = 0
								bolOpen = True
								Continue Do
							End If
							Exit Function
						Case 68, 71
							If MessageBox.Show(mdi2020.Instance, "ディスクの準備ができていません。", "エラー", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry Then
								funGetIdexFileM = 0
								bolOpen = True
								Continue Do
							End If
						Case Else
							MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					End Select
					Exit Function
				End If
			End Try
			' The loop repeats only through the Continue Do branches.
			Exit Do
		Loop
		
		
		Try
			Dim k As Integer
			
			'-----------------------------------------------------------------------------------
			'バージョンチェック
			'最初の４行は
			'"Ver.";MverMAX;".";MverSUB;",";"Code=Shift_JIS",","
			'　でなければならない
			'-----------------------------------------------------------------------------------
			k = 0
			k = k + 1
			k = k + 1
			c = Split(b(k), ",")
			k = k + 1
			
			'バージョンチェック
			If CDbl(c(0)) <> 2000 Then Err.Raise(1098)
			
			'保存日時
			gSavedDate = CDate(c(3))
			gSavedTime = CDate(c(4))
			
			'校名
			c = Split(b(k), ",")
			k = k + 1
			If c(0) <> "HEAD:" Then Err.Raise(1099)
			
			
			'---------------------------------------------
			'校名及び学校数情報をセットする
			'---------------------------------------------
			c = Split(b(k), ",")
			k = k + 1
			
			MstrGName = c(6)
			For i = 0 To 5
				'UPGRADE_WARNING: オブジェクト c(i) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MintGakko(i + 1) = CInt(c(i))
			Next 
			
			'授業時間数(絶対時間）
			c = Split(b(k), ",")
			k = k + 1
			'UPGRADE_WARNING: オブジェクト c(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			MstrJName = c(0)
			'UPGRADE_WARNING: オブジェクト c(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			'UPGRADE_WARNING: オブジェクト MintHiruyasumi の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			MintHiruyasumi = CInt(c(1))
			
			'日数分ループ
			'(配列上書き）日数
			c = Split(b(k), ",")
			k = k + 1
			'UPGRADE_WARNING: オブジェクト c(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			MintDay = CInt(c(0))
			' The arrays only grow when the count is above 14 days or 16 periods. Array.Copy
			' writes indices 1..fields-1, so entries past the copied ones keep their earlier
			' values.
			If MintDay > 14 Then ReDim Preserve MstrDay(MintDay)
			Array.Copy(c.Clone, 1, MstrDay, 1, c.Length - 1)
			
			'１日の時限数
			c = Split(b(k), ",")
			k = k + 1
			'UPGRADE_WARNING: オブジェクト c(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			MintHour = CInt(c(0))
			If MintHour > 16 Then ReDim Preserve MstrHour(MintHour)
			Array.Copy(c.Clone, 1, MstrHour, 1, c.Length - 1)
			
			'--------------------------------------------
			'時間割kihonの読込（Pmode以前のデータ）
			'--------------------------------------------
			MintKihon = fstrMiNMExpand(b(k))
			k = k + 1
			'
			'MintOPTKamMAXをセット
			c = Split(b(k), ",")
			k = k + 1
			x = c(0)
			k = k + 1
			k = k + 1
			' The tag line is read first and the two lines after it are skipped before the tag is
			' checked.
			If x <> "OPTION:" Then Err.Raise(1099)
			c = Split(b(k), ",")
			k = k + 1
			'UPGRADE_WARNING: オブジェクト c(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			MintOPTKamMAX = CInt(c(0))
			' Inclusive loop: MAX+1 rows of four values each.
			For i = 0 To MintOPTKamMAX
				d = b(k).Split(","c)
				For j = 0 To 3
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MintOPTKam(j, i) = CShort(d(j))
				Next
				k = k + 1
			Next
			
			'対象学年データがあれば、読み込んでおく
			'OPTION: ,MvCmin, MvNABS, MvNextHour, MvNIJIKan
			k = k + 1
			c = b(k).Split(","c)
			so1 = CInt(c(0))
			k = k + 1
			k = k + 1
			
			'ｸﾗｽ名表示順
			c = b(k).Split(","c)
			x = c(0)
			'UPGRADE_WARNING: オブジェクト c(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
			MintClass = CShort(c(1))
			If x <> "CLASS:" Then Err.Raise(1099)
			' The upper bound is count+1, one slot beyond the last record read.
			ReDim Preserve MClass(MintClass + 1)
			FixClass(MClass)
			
			
			' The loop is inclusive, so count+1 records are read, record 0 included. Each record
			' takes five lines: three data lines, then two lines that are skipped.
			For i = 0 To MintClass
				'各クラスデータの配列
				'１行目
				k = k + 1
				d = b(k).Split(","c)
				MClass(i).intNum = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).strName = CStr(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).strName1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).strName2 = CStr(d(3))
				'校名旗
				If d.Length > 5 Then
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MClass(i).intSchool = CShort(d(5))
				Else
					'校名旗
					If d(4) Is Nothing Then
					Else
						'UPGRADE_WARNING: オブジェクト d(). の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MClass(i).intSchool = GakkoFLG_to_Int(d(4))
					End If
				End If
				
				'２行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).intRoom = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).intLEN = CInt(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).strZoku1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).strZoku2 = CStr(d(3))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).strZoku3 = CStr(d(4))
				
				'３行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).iLock = CInt(d(0))
				MClass(i).strZoku4 = ""
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MClass(i).iOPT = fstrMiNMExpand(CStr(d(1)))
				'色コード
				colorSet.ilColorJunCONV(MClass(i).iOPT, MClass(i).lngColor, MClass(i).intPRTJun)
				
				'2015/09/02 サブカラー
				If MClass(i).iOPT.iNM(0, 7) = 2 Then
					MClass(i).optMASK = 1
				Else
					MClass(i).optMASK = 0
				End If
				
				'---------2012/02/08　１行の空きを付加---------
				k = k + 1
				k = k + 1
			Next 
			
			'配列0は保存しないので空白設定
			MClass(0).strName = ""
			MClass(0).strName1 = ""
			MClass(0).strName2 = ""
			
			k = k + 1
			'ROOM: ( 連続した値 )
			c = b(k).Split(","c)
			MintRoom = CShort(c(1))
			If c(0) <> "ROOM:" Then Err.Raise(1099)
			ReDim Preserve MRoom(MintRoom + 1)
			FixClass(MRoom)
			
			For i = 0 To MintRoom
				'各教室データの配列
				'１行目
				k = k + 1
				d = b(k).Split(","c)
				MRoom(i).intNum = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).strName = CStr(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).strName1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).strName2 = CStr(d(3))
				'校名旗
				If d.Length > 5 Then
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MRoom(i).intSchool = CShort(d(5))
				Else
					'校名旗
					If d(4) Is Nothing Then
					Else
						'UPGRADE_WARNING: オブジェクト d(). の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MRoom(i).intSchool = GakkoFLG_to_Int(d(4))
					End If
				End If
				
				'２行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).intRoom = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).intLEN = CInt(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).strZoku1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).strZoku2 = CStr(d(3))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).strZoku3 = CStr(d(4))
				
				'３行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).iLock = CInt(d(0))
				MRoom(i).strZoku4 = ""
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MRoom(i).iOPT = fstrMiNMExpand(CStr(d(1)))
				'色コード
				colorSet.ilColorJunCONV(MRoom(i).iOPT, MRoom(i).lngColor, MRoom(i).intPRTJun)
				
				'---------2012/02/08　１行の空きを付加---------
				k = k + 1
				k = k + 1
			Next 
			
			'配列0は保存しないので空白設定
			MRoom(0).strName = ""
			MRoom(0).strName1 = ""
			MRoom(0).strName2 = ""
			
			'担当を使わない場合、最大人数を１に固定
			If gSPFlg2 > 0 Then
				' Slot 0 is not read from the file for this field. Its capacity is 20 when gSPFlg2
				' is positive and 1 otherwise.
				MRoom(0).intLEN = 20
			Else
				MRoom(0).intLEN = 1
			End If
			
			k = k + 1
			'LESSON
			d = b(k).Split(","c)
			MintLesson = CShort(d(1))

			If d(0) <> "LESSON:" Then Err.Raise(1099)

			' Unlike the other sections this is a fresh ReDim, so earlier lesson data is not kept.
			ReDim MLesson(MintLesson + 1)
			FixLesson(MLesson)
			
			For i = 0 To MintLesson
				'各教科データの配列
				
				'１行目
				k = k + 1
				d = b(k).Split(","c)
				MLesson(i).intNum = d(0)
				MLesson(i).strName = d(1)
				MLesson(i).strName1 = d(2)
				MLesson(i).strName2 = d(3)
				'校名旗
				If d(4) IsNot Nothing Then
					MLesson(i).intSchool = GakkoFLG_to_Int(d(4))
				End If
				
				'２行目
				k = k + 1
				d = b(k).Split(","c)
				MLesson(i).intRoom = d(0)
				MLesson(i).intLEN = d(1)
				MLesson(i).strZoku1 = d(2)
				MLesson(i).strZoku2 = d(3)
				MLesson(i).strZoku3 = d(4)
				
				'３行目
				k = k + 1
				d = b(k).Split(","c)
				MLesson(i).iLock = d(0)
				' A room number above the room count is reset to 0.
				If MLesson(i).intRoom > MintRoom Then
					MLesson(i).intRoom = 0
				End If
				MLesson(i).iOPT = fstrMiNMExpand(CStr(d(1)))
				'色コード
				'UPGRADE_WARNING: オブジェクト MLesson() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				colorSet.ilColorJunCONV(MLesson(i).iOPT, MLesson(i).lngColor, MLesson(i).intPRTJun)
				'UPGRADE_WARNING: オブジェクト MLesson() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MLesson(i).intNOCount = MLesson(i).iOPT.iNM(0, 8)
				'UPGRADE_WARNING: オブジェクト MLesson() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MLesson(i).int2PDay = MLesson(i).iOPT.iNM(0, 7) - 1
				' The stored options 1 and 2 map to 0 and 1, and any other value becomes 0. For
				' example, a stored 0 gives -1, which becomes 0.
				If MLesson(i).int2PDay < 0 Or MLesson(i).int2PDay > 1 Then MLesson(i).int2PDay = 0
				'UPGRADE_WARNING: オブジェクト MLesson() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MLesson(i).int2DayRun = MLesson(i).iOPT.iNM(0, 6) - 1
				If MLesson(i).int2DayRun < 0 Or MLesson(i).int2DayRun > 1 Then MLesson(i).int2DayRun = 0
				If MLesson(i).iOPT.iNM(0, 5) = 2 Then
					MLesson(i).optMASK = 1
				Else
					MLesson(i).optMASK = 0
				End If
				'UPGRADE_WARNING: オブジェクト MLesson() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MLesson(i).int2NoAFTN = MLesson(i).iOPT.iNM(0, 4) - 1
				If MLesson(i).int2NoAFTN < 0 Or MLesson(i).int2NoAFTN > 1 Then MLesson(i).int2NoAFTN = 0
				
				'４行目
				k = k + 1
				d = b(k).Split(","c)
				If d(0) IsNot Nothing Then
					'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MLesson(i).int2DayWKEND = CInt(d(0))
					
					'13/11/29 添字を入れ直し
					If d.Length > 2 Then
						'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MLesson(i).intCareAFTN = d(1)
						'UPGRADE_WARNING: オブジェクト d(2) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MLesson(i).int2PDEach = d(2)
					Else
						MLesson(i).intCareAFTN = MLesson(i).int2NoAFTN
					End If
				End If
				' This skips the blank line that closes each lesson record.
				k = k + 1
			Next 
			
			'配列0は保存しないので空白設定
			MLesson(0).strName = ""
			MLesson(0).strName1 = ""
			MLesson(0).strName2 = ""
			
			'TEACH
			k = k + 1
			d = b(k).Split(","c)
			MintTeach = CShort(d(1))
			If d(0) <> "TEACH:" Then Err.Raise(1099)
			
			ReDim Preserve MTeach(MintTeach + 1)
			FixTeach(MTeach)
			
			For i = 0 To MintTeach
				'各教員データの配列
				
				'１行目
				k = k + 1
				d = b(k).Split(","c)
				MTeach(i).intNum = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strName = CStr(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strName1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strName2 = CStr(d(3))
				'校名旗
				If d.Length > 5 Then
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MTeach(i).intSchool = CInt(d(5))
				Else
					'校名旗
					If d(4) Is Nothing Then
					Else
						'UPGRADE_WARNING: オブジェクト d(). の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MTeach(i).intSchool = GakkoFLG_to_Int(d(4))
					End If
				End If
				
				'２行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).intRoom = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).intLEN = CInt(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strZoku1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strZoku2 = CStr(d(3))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strZoku3 = CStr(d(4))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strZoku4 = CStr(d(5))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strZoku5 = CStr(d(6))
				
				'UPGRADE_WARNING: オブジェクト d(7) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				x = CStr(d(7))
				
				MTeach(i).opt1JKN = 0
				MTeach(i).strZoku6 = ""
				'UPGRADE_WARNING: オブジェクト d(7) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).opt1JKN = CInt(d(7))
				'UPGRADE_WARNING: オブジェクト d(8) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).optONAJ = CInt(d(8))
				'UPGRADE_WARNING: オブジェクト d(9) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).optNJKN = CInt(d(9))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).strZoku6 = CStr(d(10))
				
				'３行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).optRENZOK = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).optMAX = CInt(d(1))
				'UPGRADE_WARNING: オブジェクト d(2) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).optMASK = CInt(d(2))
				'UPGRADE_WARNING: オブジェクト d(3) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).iLock = CInt(d(3))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MTeach(i).iOPT = fstrMiNMExpand(CStr(d(4)))
				
				'２発目対応
				If MTeach(i).intLEN = 0 Then MTeach(i).intLEN = 1
				'所属学級が一致しているかをチェック
				If MTeach(i).intRoom > MintClass Or MTeach(i).intRoom <=0 Then
					MTeach(i).intRoom = 0
					MTeach(i).strZoku3 = ""
				End If
				'色コード
				colorSet.ilColorJunCONV(MTeach(i).iOPT, MTeach(i).lngColor, MTeach(i).intPRTJun)
				
				'４行目
				k = k + 1
				d = b(k).Split(","c)
				MTeach(i).optRENs = d(0)
				MTeach(i).optRENBRK = d(1)
				MTeach(i).opt1JKin = d(2)
				MTeach(i).optGOZEN = d(3)
				'13/11/25----------------------------------
				MTeach(i).optTCLSRen = d(4)
				' Fields 5, 6 and 7 are optional and each is read only if the ones before it
				' exist. Fields 8 to 10 are read as a group when there are at least 11 fields,
				' and field 11 when there are 12.
				If d.Length > 5 Then
					MTeach(i).optSameGakunen = d(5)
					If d.Length > 6 Then
						MTeach(i).optSameSchoolREN = d(6)
						If d.Length > 7 Then
							MTeach(i).optNoSameSchoolPDay = d(7)
							If d.Length > 10 Then
								MTeach(i).optMAXAM = d(8)
								MTeach(i).optMAXPM = d(9)
								MTeach(i).optMAXKousoku = d(10)
								If d.Length > 11 Then MTeach(i).optMAXKousokuHiruyasumi = d(11)
							End If
						End If
					End If
				End If
				
				
				'2014/09/28 空行を追加
				k = k + 1
			Next 
			
			'配列0は保存しないので空白挿入
			MTeach(0).strName = ""
			MTeach(0).strName1 = ""
			MTeach(0).strName2 = ""
			
			'２発目対応
			If gSPFlg > 0 Then
				' Teacher slot 0 gets capacity 10 when gSPFlg is positive and 1 otherwise.
				MTeach(0).intLEN = 10
			Else
				MTeach(0).intLEN = 1
			End If
			
			'SJUGYO
			k = k + 1
			d = b(k).Split(","c)
			MintSJyugyo = CShort(d(1))
			' The section tag is checked only after field 1 has been converted. A non-numeric
			' field 1 therefore ends in the general error branch, not in 1099.
			If d(0) <> "SJYUGYO:" Then Err.Raise(1099)
			ReDim Preserve MSentaku(MintSJyugyo + 1)
			InitTbGOUDO(MSentaku)
			
			For i = 0 To MintSJyugyo
				'各科目データの配列
				m = 0
				'１行目
				k = k + 1
				d = b(k).Split(","c)
				MSentaku(i).intNum = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).strName = CStr(d(1))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).strName1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).strName2 = CStr(d(3))
				
				' Blank short names fall back to the full name.
				If Trim(MSentaku(i).strName1) = "" Then
					'UPGRADE_WARNING: オブジェクト MSentaku().strName1 をアップグレードできませんでした。
					MSentaku(i).strName1 = MSentaku(i).strName
				End If
				If Trim(MSentaku(i).strName2) = "" Then
					'UPGRADE_WARNING: オブジェクト MSentaku().strName2 をアップグレードできませんでした。
					MSentaku(i).strName2 = MSentaku(i).strName
				End If
				
				'２行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).iLock = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).iOPT = CType(fstrMiNMExpand(CStr(d(1))).iNM.Clone, Integer(,))
				
				'３行目
				k = k + 1
				' The whole line is the count of CRLT entries, and entries 0..count are read,
				' three lines each.
				MSentaku(i).intCRLTMAX = CInt(b(k))
				'2010.06 対策
				For j = 0 To MSentaku(i).intCRLTMAX
					' JName(0) is cleared on every pass and is only filled for j > 0, so it is
					' always blank after this loop and is then derived from strName below.
					MSentaku(i).JName(0) = ""
					'まず科目名以降をChar配列に代入
					'UPGRADE_WARNING: オブジェクト Mang(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					Mang = CType("                 ", Char())
					k = k + 1
					d = b(k).Split(","c)
					'Ｃ、Ｒ、Ｌ
					'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).CRLT(j).intC = CInt(d(0))
					'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).CRLT(j).intL = CInt(d(1))
					'UPGRADE_WARNING: オブジェクト d(2) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).CRLT(j).intR = CInt(d(2))
					'UPGRADE_WARNING: オブジェクト d(3) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).CRLT(j).intT = CInt(d(3))
					'UPGRADE_WARNING: オブジェクト d(4) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).CRLT(j).intG = CInt(d(4))
					'抱き合わせフラグ
					k = k + 1
					d = b(k).Split(","c)
					'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).CRLT(j).jFlg = CStr(d(0)).PadRight(33).Replace(vbNullChar, " ").ToCharArray
					If MSentaku(i).CRLT(j).jFlg Is Nothing Then
						ReDim MSentaku(i).CRLT(j).jFlg(32)
					ElseIf MSentaku(i).CRLT(j).jFlg.Length <> 33 Then
						ReDim Preserve MSentaku(i).CRLT(j).jFlg(32)
					End If
					k = k + 1
					d = b(k).Split(","c)
					
					
					'担当時数が異常値でないかチェック
					If j > 0 Then
						'指定された組や教室などが存在するかをチェック
						If MSentaku(i).CRLT(j).intC > MintClass Or MSentaku(i).CRLT(j).intC <=0 Then
							MSentaku(i).CRLT(j).intC = 0
							m = 1
						End If
						If MSentaku(i).CRLT(j).intR > MintRoom Or MSentaku(i).CRLT(j).intR <=0 Then
							MSentaku(i).CRLT(j).intR = 0
							If gSPFlg2 <= 0 Then
								m = 1
							End If
						End If
						If MSentaku(i).CRLT(j).intL > MintLesson Or MSentaku(i).CRLT(j).intL <=0 Then
							MSentaku(i).CRLT(j).intL = 0
							m = 1
						End If
						If MSentaku(i).CRLT(j).intT > MintTeach Or MSentaku(i).CRLT(j).intT <=0 Then
							MSentaku(i).CRLT(j).intT = 0
							If gSPFlg <= 0 Then
								m = 1
							End If
						End If
						
						' A names line with exactly three fields supplies the full, first short
						' and second short names. Blank short names fall back to the full name.
						If Not d Is Nothing AndAlso d.Length = 3 Then
							'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
							MSentaku(i).JName(j) = CStr(d(0))
							'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
							MSentaku(i).JName1(j) = CStr(d(1))
							If Trim(MSentaku(i).JName1(j)) = "" Then
								'UPGRADE_WARNING: オブジェクト MSentaku() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
								MSentaku(i).JName1(j) = MSentaku(i).JName(j)
							End If
							'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
							MSentaku(i).JName2(j) = CStr(d(2))
							If Trim(MSentaku(i).JName2(j)) = "" Then
								'UPGRADE_WARNING: オブジェクト MSentaku() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
								MSentaku(i).JName2(j) = MSentaku(i).JName(j)
							End If
						Else
							' Any other field count uses the whole trimmed line for all three
							' names.
							Mang = CType(b(k), Char())
							Dim strTmp1 As String = Trim(New String(Mang))
							
							'UPGRADE_WARNING: オブジェクト MSentaku(),JName() の既定プロパティを解決できませんでした。
							MSentaku(i).JName(j) = fstrCRcut(strTmp1, 0)
							'UPGRADE_WARNING: オブジェクト MSentaku(),JName() の既定プロパティを解決できませんでした。
							strTmp1 = Trim(New String(Mang))
							MSentaku(i).JName1(j) = fstrCRcut(strTmp1, 0)
							'UPGRADE_WARNING: オブジェクト MSentaku(),JName() の既定プロパティを解決できませんでした。
							strTmp1 = Trim(New String(Mang))
							MSentaku(i).JName2(j) = fstrCRcut(strTmp1, 0)
						End If
					End If
				Next 
				'UPGRADE_WARNING: オブジェクト MSentaku() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				If Trim(MSentaku(i).JName(0)) = "" Then
					'科目名が空白の場合は、
					'科目名を参考に、委員会、実習、単一科目をセットするとともに
					'ない場合は、同時展開を示すことにする
					If Right("  " & Trim(MSentaku(i).strName), 2) = "会議" Or Right("  " & Trim(MSentaku(i).strName), 2) = "科会" Or Right("  " & Trim(MSentaku(i).strName), 2) = "年会" Or Right("  " & Trim(MSentaku(i).strName), 2) = "部会" Or Right("  　" & Trim(MSentaku(i).strName), 3) = "委員会" Then
						MSentaku(i).JName(0) = "会議"
						MSentaku(i).JName1(0) = "会議"
						MSentaku(i).JName2(0) = "会議"
						
					ElseIf Right("  " & Trim(MSentaku(i).strName), 2) = "実習" Then 
						MSentaku(i).JName(0) = "実習"
						MSentaku(i).JName1(0) = "実習"
						MSentaku(i).JName2(0) = "実習"
					ElseIf Left(Trim(MSentaku(i).strName) & "  ", 2) = "総合" Then 
						MSentaku(i).JName(0) = "総合"
						MSentaku(i).JName1(0) = "総合"
						MSentaku(i).JName2(0) = "総合"
					Else
						MSentaku(i).JName(0) = "同時展開"
						MSentaku(i).JName1(0) = "同時展開"
						MSentaku(i).JName2(0) = "同時展開"
					End If
				End If
				
				'４行目
				k = k + 1
				c = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト c(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).numMAX = CInt(c(0))
				'UPGRADE_WARNING: オブジェクト c(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).intGroupMax = CInt(c(1))
				'UPGRADE_WARNING: オブジェクト c(2) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MSentaku(i).bolGroupEnabled = CInt(c(2)) > 0
				
				'５行目は空白
				k = k + 1
				
				'６行目
				k = k + 1
				' The line after the group settings and the line after that are both skipped. Then
				' numMAX placement rows follow, one per line, with no closing blank line before
				' the next record.
				For j = 1 To MSentaku(i).numMAX
					k = k + 1
					d = b(k).Split(","c)
					'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).intDnum(j) = CShort(d(0)) 'D
					'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).intHnum(j) = CShort(d(1)) 'H
					'UPGRADE_WARNING: オブジェクト d(). の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).intNKJH(j).intHOPT = CShort(d(2)) 'OPT
					'UPGRADE_WARNING: オブジェクト d(). の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).intNKJH(j).intJnum = CShort(d(3)) 'JNum
					'UPGRADE_WARNING: オブジェクト d(). の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MSentaku(i).intNKJH(j).intKnum = CShort(d(4)) 'Knum
					
					' A broken reference in any entry resets every day and hour of this item to 0,
					' which leaves it unplaced.
					If m > 0 Then
						MSentaku(i).intDnum(j) = 0
						MSentaku(i).intHnum(j) = 0
					End If
					
					'データのチェック
					'組み合わせの項目が現在扱われている授業数を超えている場合は
					If MSentaku(i).intNKJH(j).intKnum > j Then
						'UPGRADE_WARNING: オブジェクト MSentaku(),intNKJH() の既定プロパティを解決できませんでした。
						MSentaku(i).intNKJH(j).intJnum = CShort(j + MSentaku(i).intNKJH(j).intJnum - MSentaku(i).intNKJH(j).intKnum)
						'UPGRADE_WARNING: オブジェクト MSentaku(),intNKJH() の既定プロパティを解決できませんでした。
						MSentaku(i).intNKJH(j).intKnum = CShort(j)
						'エラー時の対応------------------------------------------
						If MSentaku(i).intNKJH(j).intJnum <= 0 Or MSentaku(i).intNKJH(j).intKnum <= 0 Then
							'UPGRADE_WARNING: オブジェクト MSentaku(),intNKJH() の既定プロパティを解決できませんでした。
							MSentaku(i).intNKJH(j).intJnum = CShort(j)
							'UPGRADE_WARNING: オブジェクト MSentaku(),intNKJH() の既定プロパティを解決できませんでした。
							MSentaku(i).intNKJH(j).intKnum = CShort(j)
						End If
					End If
				Next j
				
				'色コード
				colorSet.ilColorJunCONV2(MSentaku(i).iOPT, MSentaku(i).lngColor, MSentaku(i).intPRTJun)
			Next i
			
			'配列0は保存しないので空白設定
			MSentaku(0).strName = ""
			MSentaku(0).strName1 = ""
			MSentaku(0).strName2 = ""
			
			'JYUGYO
			k = k + 1
			d = b(k).Split(","c)
			MintJyugyo = CShort(d(1))
			If d(0) <> "JUGYO:" Then Err.Raise(1099)
			ReDim Preserve MJUGYO(MintJyugyo + 1)
			InitTbJYUGYO(MJUGYO)
			
			For i = 0 To MintJyugyo
				'各授業データの配列
				'開始メッセージをセット
				m = 0
				'１行目
				k = k + 1
				d = b(k).Split(","c)
				MJUGYO(i).intNum = CInt(d(0)) '授業番号
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).strName = CStr(d(1)) '授業名
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).strName1 = CStr(d(2))
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).strName2 = CStr(d(3))
				
				'２行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).iLock = CInt(d(0)) 'Locked
				'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).iOPT = CType(fstrMiNMExpand(CStr(d(1))).iNM.Clone, Integer(,))
				
				'３行目
				k = k + 1
				d = b(k).Split(","c)
				'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).CRLT(0).intC = CInt(d(0))
				'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).CRLT(0).intL = CInt(d(1))
				'UPGRADE_WARNING: オブジェクト d(2) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).CRLT(0).intR = CInt(d(2))
				'UPGRADE_WARNING: オブジェクト d(3) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).CRLT(0).intT = CInt(d(3))
				
				'UPGRADE_WARNING: オブジェクト d(4) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
				MJUGYO(i).CRLT(0).jFlg = CStr(d(4)).PadRight(33).Replace(vbNullChar, " ").ToCharArray
				If MJUGYO(i).CRLT(0).jFlg.Length <> 33 Then
					ReDim Preserve MJUGYO(i).CRLT(0).jFlg(32)
				End If
				'UPGRADE_WARNING: オブジェクト MJUGYO().strName の既定プロパティを解決できませんでした。
				MJUGYO(i).strName = fstrCRcut(MJUGYO(i).strName, 0)
				'UPGRADE_WARNING: オブジェクト MJUGYO().strName1 の既定プロパティを解決できませんでした。
				MJUGYO(i).strName1 = fstrCRcut(MJUGYO(i).strName1, 0)
				'UPGRADE_WARNING: オブジェクト MJUGYO().strName2 の既定プロパティを解決できませんでした。
				MJUGYO(i).strName2 = fstrCRcut(MJUGYO(i).strName2, 0)
				'指定された組や教室などが存在するかをチェック
				If MJUGYO(i).CRLT(0).intC > MintClass Or MJUGYO(i).CRLT(0).intC <=0 Then
					MJUGYO(i).CRLT(0).intC = 0
					m = 1
				End If
				If MJUGYO(i).CRLT(0).intR > MintRoom Or MJUGYO(i).CRLT(0).intR <=0 Then
					MJUGYO(i).CRLT(0).intR = 0
					If gSPFlg2 <= 0 Then
						m = 1
					End If
				End If
				If MJUGYO(i).CRLT(0).intL > MintLesson Or MJUGYO(i).CRLT(0).intL <=0 Then
					MJUGYO(i).CRLT(0).intL = 0
					m = 1
				End If
				If MJUGYO(i).CRLT(0).intT > MintTeach Or MJUGYO(i).CRLT(0).intT <=0 Then
					MJUGYO(i).CRLT(0).intT = 0
					If gSPFlg <= 0 Then
						m = 1
					End If
				End If
				
				'４行目
				k = k + 1
				' The whole line is the placement count. The two lines after it are skipped.
				MJUGYO(i).numMAX = CInt(b(k))
				
				k = k + 1 '５行目は空白
				k = k + 1 '６行目
				For j = 1 To MJUGYO(i).numMAX
					k = k + 1
					d = b(k).Split(","c)
					'UPGRADE_WARNING: オブジェクト d(0) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MJUGYO(i).intDnum(j) = CShort(d(0))
					'UPGRADE_WARNING: オブジェクト d(1) の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MJUGYO(i).intHnum(j) = CShort(d(1))
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MJUGYO(i).intNKJH(j).intHOPT = CShort(d(2))
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MJUGYO(i).intNKJH(j).intJnum = CShort(d(3))
					'UPGRADE_WARNING: オブジェクト d() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					MJUGYO(i).intNKJH(j).intKnum = CShort(d(4))
					'UPGRADE_WARNING: オブジェクト MJUGYO() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					If MJUGYO(i).intDnum(j) < 0 Then MJUGYO(i).intDnum(j) = 0
					'UPGRADE_WARNING: オブジェクト MJUGYO() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
					If MJUGYO(i).intHnum(j) < 0 Then MJUGYO(i).intHnum(j) = 0
					If m > 0 Then
						'教室、曜日を初期化
						'UPGRADE_WARNING: オブジェクト MJUGYO() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MJUGYO(i).intDnum(j) = 0
						'UPGRADE_WARNING: オブジェクト MJUGYO() の既定プロパティを解決できませんでした。詳細についてはクリックしてください。
						MJUGYO(i).intHnum(j) = 0
					End If
					
					'データのチェック
					'組み合わせの項目が現在扱われている授業数を超えている場合は
					If MJUGYO(i).intNKJH(j).intKnum > j Then
						'UPGRADE_WARNING: オブジェクト MJUGYO(),intNKJH() の既定プロパティを解決できませんでした。
						MJUGYO(i).intNKJH(j).intJnum = CShort(j + MJUGYO(i).intNKJH(j).intJnum - MJUGYO(i).intNKJH(j).intKnum)
						'UPGRADE_WARNING: オブジェクト MJUGYO(),intNKJH() の既定プロパティを解決できませんでした。
						MJUGYO(i).intNKJH(j).intKnum = CShort(j)
						'エラー時の対応------------------------------------------
						If MJUGYO(i).intNKJH(j).intJnum <= 0 Or MJUGYO(i).intNKJH(j).intKnum <= 0 Then
							'UPGRADE_WARNING: オブジェクト MJUGYO(),intNKJH() の既定プロパティを解決できませんでした。
							MJUGYO(i).intNKJH(j).intJnum = CShort(j)
							'UPGRADE_WARNING: オブジェクト MJUGYO(),intNKJH() の既定プロパティを解決できませんでした。
							MJUGYO(i).intNKJH(j).intKnum = CShort(j)
						End If
					End If
				Next 
			Next 
			
			'配列0は保存しないので空白設定
K134: 
			' Slot 0 is never saved, so its names and all four references are cleared after
			' loading.
			MJUGYO(0).strName = ""
			MJUGYO(0).strName1 = ""
			MJUGYO(0).strName2 = ""
			MJUGYO(0).CRLT(0).intC = 0
			MJUGYO(0).CRLT(0).intR = 0
			MJUGYO(0).CRLT(0).intL = 0
			MJUGYO(0).CRLT(0).intT = 0
			
			'担任設定の整合チェック
			If MintClass > 0 And MintTeach > 0 Then
				For o = 1 To MintClass
					Call MsTanninSet(o)
				Next 
			End If
			
			'新規自動バックアップファイル　読込時に警告したことをユーザに告げる
			If FileName = GetSetting("ideaAI2026T", "OPTION", "SAVEPATH", GetSetting("ideaAI2026T", "USER", "AplPath", ".\") & "自動バックアップ.ide") Then
				MessageBox.Show(mdi2020.Instance, "バックアップファイルからデータを読み込みました。この後、すぐに「名前を変えて保存」を行って下さい。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
			
K112: 
			bolOpen = False
			
			'強制的に不要なメモリへの参照を開放する
			System.GC.Collect()
			
			' Reaching this point returns 0.
			Exit Function
			
		Catch ex As Exception
			
			If MessageBox.Show(mdi2020.Instance, "システムのエンコード", "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
				
				Dim HSAVE As Integer
				Try
					HSAVE = FreeFile()
					FileOpen(HSAVE, FileName, OpenMode.Input)
					FileClose(HSAVE)
				Catch ex2 As Exception
					
				End Try
				
			End If
			bolOpen = False
			
			' The result is the VB error number: 9 for a short file or a missing field, 1098 for a
			' wrong version, 1099 for a wrong section tag.
			funGetIdexFileM = Err.Number
			Select Case Err.Number
				Case 9
					MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Case 1098
					MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、文字コードが異なるため、読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Case 1099
					MessageBox.Show(mdi2020.Instance, "指定されたファイルは、データが壊れているか、イデアのＡＩ時間割 のファイルではありません。読み込むことができません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Case Else
					MessageBox.Show(mdi2020.Instance, "読み込み中にエラーが起きました。データを正しく読み込めませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End Select
		End Try
		bolOpen = False
		
	End Function
End Module
