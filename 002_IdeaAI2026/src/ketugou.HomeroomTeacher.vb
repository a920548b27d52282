' Rebuilds one class's teacher-name field by joining the trimmed names of every teacher assigned
' to that class, in MTeach order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports IdeaAI2026.Define
Partial Module ketugou

	'****************************************************************
    '　　メイン以外のサブルーチン                                   *
    '****************************************************************
	
	
	
	'****************************************************************
    '　Ｇテーブルの担任名の編集                                     *
    '====================１９９７年４月９日========================*
    Sub MsTanninSet(ByRef CC As Integer) '**学級
		
		
		'クラスフィールドをブランクにする
		MClass(CC).strZoku3 = ""
		
		Dim T As Integer
		
		' Scans teachers 1 to MintTeach, so index 0 is never read; if no teacher matches, the
		' field stays blank.
		For T = 1 To MintTeach
			If MTeach(T).intRoom = CC Then
				If VB.Trim(MClass(CC).strZoku3) = "" Then
					MClass(CC).strZoku3 = VB.Trim(MTeach(T).strName)
				Else
					' Later matches are appended after the ideographic comma, so two teachers give
					' "A、B".
					MClass(CC).strZoku3 = VB.Trim(MClass(CC).strZoku3) & "、" & VB.Trim(MTeach(T).strName)
				End If
			End If
		Next 
		
		
	End Sub
End Module
