''' <summary>
''' Holds shared state for several editing views as public module fields, so any form can read or
''' overwrite them and a value set in one place stays visible everywhere until replaced. The class,
''' room, lesson and teacher groups each keep a table object, a TblIN2020 object, a tbl1416 record,
''' a current index and integer flags. The time, SA, S and K groups keep start and end indexes and a
''' cut flag. The table objects are built through constructors called with True, Integer fields
''' start at 0 and String fields at Nothing.
''' </summary>
Module popupDEF1
    Public gcurPoint As Integer
    ' ==============================================================================================================

    ' クラスタブレットクラス
    Public popClass As Define.tblClass = New Define.tblClass(True)
    ' クラスタブレットin2020DBクラス
    Public popInClass As Define2.TblIN2020 = New IdeaAI2026.Define2.TblIN2020(True)
    '個別データ
    Public pC1416 As Define.tbl1416 = New Define.tbl1416(True)

    ''' <summary>
    ''' Current index for the class group; it starts at 0 until a caller assigns it.
    ''' </summary>
    Public popCINDEX As Integer
    Public cutCFLG As Integer  '1:cut 2:copy 0:paste
    Public pC1416FLG As Integer   '1:あり　0:なし　＊pcline*64を設定する　Lineの時２のとき変更可


    ' ==============================================================================================================

    ' 施設タブレットクラス
    Public popROOM As Define.tblClass = New Define.tblClass(True)
    ' 施設タブレットin2020DBクラス
    Public popInROOM As Define2.TblIN2020 = New Define2.TblIN2020(True)
    '個別データ
    Public pR1416 As Define.tbl1416 = New Define.tbl1416(True)
    ''' <summary>
    ''' Same role as popCINDEX but for the room group; each group has its own index and flags, so
    ''' setting one group leaves the others unchanged.
    ''' </summary>
    Public popRINDEX As Integer
    Public cutRFLG As Integer  '1:cut 2:copy 0:paste
    Public pR1416FLG As Integer   '1:あり　0:なし　＊pcline*64を設定する　Lineの時２のとき変更可

    ' ==============================================================================================================

    ' カリタブレットクラス
    Public popLesson As Define.tblLesson = New Define.tblLesson(True)
    ' カリタブレットin2020DBクラス
    Public popInLesson As Define2.TblIN2020 = New Define2.TblIN2020(True)
    '個別データ
    Public pL1416 As Define.tbl1416 = New Define.tbl1416(True)
    Public popLINDEX As Integer
    Public cutLFLG As Integer  '1:cut 2:copy 0:paste
    Public pL1416FLG As Integer   '1:あり　0:なし　＊pcline*64を設定する　Lineの時２のとき変更可

    ' ==============================================================================================================

    ' 先生タブレットクラス
    Public popTeach As Define.tblTeach = New Define.tblTeach(True)
    ' 先生タブレットin2020DBクラス
    Public popInTeach As Define2.TblIN2020 = New Define2.TblIN2020(True)
    '個別データ
    Public pT1416 As Define.tbl1416 = New Define.tbl1416(True)
    Public popTINDEX As Integer
    Public cutTFLG As Integer  '1:cut 2:copy 0:paste
    Public pT1416FLG As Integer   '1:あり　0:なし　＊pcline*64を設定する　Lineの時２のとき変更可

    ' ==============================================================================================================

    ' 時間タブレットクラス
    Friend GInt_SelectedCellKind As Integer

    ''' <summary>
    ''' Together with popJINDEXEND this holds a start and an end index, so a range can be kept;
    ''' nothing here requires start to be at most end.
    ''' </summary>
    Public popJINDEX As Integer
    Public popJINDEXEND As Integer
    ''' <summary>
    ''' Declared without a size, the array is Nothing until a caller assigns or ReDims it, so
    ''' indexing it before that fails.
    ''' </summary>
    Public PopJUGYOS() As Define2.TblAllJYUGYO
    Public cutJFLG As Integer  '1:cut 0:paste

    ' ==============================================================================================================
    Public popSAINDEX As Integer
    Public popSAINDEXEND As Integer
    Public popSENNOA As Integer
    ''' <summary>
    ''' Unlike PopJUGYOS, this is built once at start through the True constructor, so it is never
    ''' Nothing on first read.
    ''' </summary>
    Public popSENTAKUA As Define2.TblAllJYUGYO = New Define2.TblAllJYUGYO(True)
    Public cutSAFLG As Integer  '1:cut 0:paste
    Public popSANAME As String

    ' ==============================================================================================================
    Public popSINDEX As Integer
    Public popSINDEXEND As Integer
    Public popSENNO As Integer
    Public cutSFLG As Integer  '1:cut 0:paste
    Public popSJNAME As String

    ' ==============================================================================================================
    Public popupKMODE As Integer 'popupkの操作モード　0：親子(親は1クラス)　1：1クラスの操作（子）　2：分割複数クラスTOP　3:分割複数クラスの操作（子）

    ''' <summary>
    ''' Start of a range for the K group; popKINDEXEND holds its end.
    ''' </summary>
    Public popKINDEX As Integer
    Public popKINDEXEND As Integer

    Public cutKFLG As Integer  '1:cut 0:paste

    Public popKNO As Integer

    ''' <summary>
    ''' Upper bound 8 gives nine strings, indexes 0 to 8.
    ''' </summary>
    Public scutKstr(8) As String

    ''' <summary>
    ''' Set explicitly to 0, these form a from/to pair like the other start and end indexes.
    ''' </summary>
    Public MultiJINDEXf As Integer = 0
    Public MultiJINDEXt As Integer = 0
    ' ==============================================================================================================

End Module
