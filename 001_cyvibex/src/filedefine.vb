''' <summary>
''' Declares the program's shared data: record structures, the public arrays that hold them, and a
''' set of global counters, limits and flags. Because these are Module members, every one is shared
''' and visible program-wide, so any code can read or change them and they last for the life of the
''' process. The arrays are declared without bounds and stay Nothing until some code ReDims them,
''' and the array fields inside the structures also start as Nothing. Nothing here ties the MAX
''' counters to the real array bounds, so callers must keep the two in step.
''' </summary>
Module filedefine
	'コマ・教師・授業
	Structure SubjectEntry
		Dim strName() As Char										'メニュー名称(defaults)
		Dim strOPT() As Char										'使用メニュー
		Dim intNum As Short											'固有ナンバー(defaults)
		Dim intEXR As Short
		Dim intCount As Short										'カウンタ
	End Structure
	''' <summary>
	''' The array fields of this structure are Nothing in a fresh instance, so Initialize must run
	''' before any of them is indexed.
	''' </summary>
	Structure tblGOUDOidd
		Dim strName() As Char										'合同の部分授業の名前
		Dim strOPT() As Char										'選択されるオプション
		Dim intNum As Integer
		Dim intCount As Short
		Dim intTimes As Integer
		Dim intHnum() As Short										'全時間数
		Dim intCLTMAX As Short
		Dim intCnum() As Integer
		Dim intLnum() As Integer
		Dim intTnum() As Integer

		''' <summary>
		''' ReDim(30) gives 31 zeroed elements, indices 0 to 30. There is no Preserve, so calling
		''' this again discards whatever the four arrays held.
		''' </summary>
		Public Sub Initialize()
			ReDim intHnum(30)
			ReDim intCnum(30)
			ReDim intLnum(30)
			ReDim intTnum(30)
		End Sub
	End Structure
	''' <summary>
	''' Every field is a scalar, so assigning one slot to another copies it completely and leaves no
	''' shared state.
	''' </summary>
	Structure LessonSlot
		Dim intType As Short
		Dim intNum As Integer
		Dim intCount As Short
		Dim intErrCNT As Short
		Dim intCnum As Integer
		Dim intLnum As Integer
		Dim intTnum As Integer
		Dim intHnum As Short
	End Structure

	Public ClassCLTR() As SubjectEntry
	Public LessonCLTR() As SubjectEntry
	Public TeachCLTR() As SubjectEntry
	Public Sentakuidd() As tblGOUDOidd
	Public KOMA() As LessonSlot
	Public clsttbl() As Short
	Public clsltbl() As Short
	Public tealtbl() As Short
	Public teactbl() As Short

	Public Structure TeacherLesson
		Dim intType As Short					'教師の時間帯可/不可 1=可能 2=固定 3=不可 4=配置不可
		Dim intSnum As Integer					'教師の可能時間数
		Dim intLnum As Integer					'教師の必要時間数(テンプレートマネージャーでカウントダウンする)
		Dim intCnum As Integer					'教師の残数
		Dim intCount As Short					'授業番号(0/11)
		Dim intTimes As Short					'その授業の入り限度数
		Dim intMinutes As Integer				'入り時間
		Dim strSname() As Char					'時間帯名 teaderTmnm
		Dim strLname() As Char					'教師名 teaderTenm
		Dim strCname() As Char					'授業名,教科名
		''' <summary>
		''' MemberwiseClone makes a shallow copy. The clone shares the three Char arrays with the
		''' original, so writing into an element of one changes the other. A plain assignment of
		''' this structure gives the same result.
		''' </summary>
		Function Clones() As TeacherLesson		'教師別の時間帯(授業)
			Return Me.MemberwiseClone
		End Function
	End Structure

	Public Structure ClassLessonRow					'教師別時間帯(授業)2021/05/09
		Dim intType As Short						'クラスの時間帯可/不可 1=可能 2=固定 3=不可
		Dim intSnum As Integer						'教師の可能時間数
		Dim intTnum As Integer						'担当教師
		Dim intLnum As Integer						'授業番号
		Dim intHnum As Short						'整数時間数
		Dim intKaisu As Integer						'1周の中で回数は?
		Dim intCount As Short						'授業番号(0/11)
		Dim intTimes As Integer						'その授業の入り限度数
		''' <summary>
		''' This is Long here but Integer in TeacherLesson, so copying it into that field is a
		''' narrowing conversion that can overflow.
		''' </summary>
		Dim intMinutes As Long						'入り時間
		Dim strSname() As Char						'時間帯名
		Dim strDayHour() As Char					'曜日+時限
		Dim strLname() As Char						'授業名1
		Dim strTname() As Char						'先生名1
		Function Clones() As ClassLessonRow			'教師別の時間帯(授業)
			' This is also a shallow copy, so the four Char arrays stay shared with the source
			' row.
			Return CType(Me.MemberwiseClone, ClassLessonRow)
		End Function
	End Structure

	Public Teajyu() As TeacherLesson
	Public wkStrOpt() As String
	Public gintTeajyuMAX As Short
	Public TeajyuKhn() As TeacherLesson		'教師別関連ファイル可処理　2021/05/09
	Public gintTeajyuIndex As Short			'教師別関連ファイルindex　2021/05/09
	Public gintTeaKhnMAX As Short			'教師別関連ファイルMAXindex　2021/05/09

	Public Clsjyu() As ClassLessonRow			'クラス別時間帯
	Public gintClsjyuMAX As Short

	'グローバル宣言

	Public Const constoptClass As Short = 1
	Public Const constoptLesson As Short = 2
	Public Const constoptTeach As Short = 3

	Public gintDAME As Short
	Public gintCMAX As Short		'Count Max
	Public gintLMAX As Short
	Public gintTMAX As Short
	Public gintSMAX As Short
	Public gintTENA As Short
	Public gintTimeCNT As Short
	Public gintLesOptFlg As Short
	Public gintClsOptFlg As Short
	Public gintTeaOptFlg As Short
	Public gintDONE As Short
	Public gintCOUNT As Short
	''' <summary>
	''' Bound 12 gives 13 elements, indices 0 to 12. gintwkYOBI has the same shape, so
	''' index-by-index copying between the two lines up.
	''' </summary>
	Public gintYOBI(12) As Short
	Public Const gconsGETUyou As Short = 19				'月曜日=1
	Public gintwkYOBI(12) As Short

	Public gintShiko As Short				'使用教師種類  クラス別教師選択に使用 03/02/26
	Public gintOption1 As Short				' オプションID
	Public gintOption2 As Short
	Public gintOption3 As Short
	Public gintOption4 As Short
	Public wkintShiko As Short				'使用教師種類(OPEN時の一時格納)
	Public wkintOption1 As Short			' オプション１一時格納
	Public gflgHyoji As Short				'教員別最終1時間空き表示 0=表示なし 1=表示あり
	Public gflgKyositu As Short				'教室使用優先度有り=0   教室使用優先度無し=1
	Public gflgSentaku As Short				'大学で使用
	'******************************
	Public gintOptSetKamoku(2, 20) As Short					'教科対象
	Public wkintOptSetKamoku(2, 20) As Short				'教科対象
	Public gintWkMAX As Short
	Public gintWkNumMAX As Short
	Public IDEFLG As Short
	Public gintCNumMAX As Short
	Public gintLNumMAX As Short
	Public gintTNumMAX As Short
	Public gintSNumMAX As Short
	Public gintKNumMAX As Short
	Public gintHMAX As Short
	Public gintDMAX As Short
	Public gintWKHMAX As Short
	Public gintWKDMAX As Short
	Public gintJMAX As Short
	Public gintKMAX As Short
	Public gstrTAN As String
	Public gintNOKORI As Short
	Public gintJIKAN As Short
	Public gintKEKKA As Short
	Public gintUpdateFlg As Short 'データの更新0=False 1=True
	Public gintNEWFlg As Short
	Public gintMdiNow As Short
    Public gstrUserID As String

	Public gintCHUDAN As Short
	Public gintRiyuFLG As Short
End Module
