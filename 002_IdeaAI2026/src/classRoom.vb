Option Strict Off
Option Explicit On

''' <summary>
''' 教室テキストの 1 行（subRoomGetPP）。strList は行をコンマで分けたもの、ii はその上限、
''' strShukusyou は略称。exKyosituFINDFunc は同じ名前の教室がすでにあるかを見る。
''' </summary>
Friend Class RoomLineData
    ''' <summary>
    ''' Compared after Trim against existing room names; a blank value never matches.
    ''' </summary>
    Public strShukusyou As String = ""
    Public strList() As String
    Public ii As Integer

    Public Function exKyosituFINDFunc(ByVal room As tblClass) As Boolean
        If Trim(strShukusyou) = "" OrElse room.strName Is Nothing Then Return False
        Return Trim(room.strName) = Trim(strShukusyou)
    End Function
End Class

''' <summary>
''' 教室に登録されていないクラスを集める（RoomValidation）。AddClass で ListClass に集め、
''' AddList / AddListAll で名前を strTarget に「、」区切りで並べる。
''' </summary>
Friend Class classRoom
    Public ListClass As ArrayList
    Public strTarget As String = ""
    ''' <summary>
    ''' When this is Nothing, AddClass reads the global Room on every call, so it sees later changes
    ''' to Room.
    ''' </summary>
    Private ReadOnly mRooms() As tblClass

    ''' <param name="rooms">照合する教室。Nothing なら今の Room を使う。</param>
    Public Sub New(ByVal rooms() As tblClass)
        mRooms = rooms
    End Sub

    Public Sub AddClass(ByVal cls As tblClass)
        ' Classes with no number or a blank name are ignored, so they are never proposed as rooms.
        If cls.intNum <= 0 OrElse cls.strName Is Nothing OrElse Trim(cls.strName) = "" Then Exit Sub
        Dim rooms() As tblClass = If(mRooms, Room)
        ' A class whose trimmed name equals any room's trimmed name is skipped, e.g. "1A " matches
        ' room "1A".
        If rooms IsNot Nothing AndAlso Array.Exists(rooms, Function(r) r.strName IsNot Nothing AndAlso Trim(r.strName) = Trim(cls.strName)) Then Exit Sub
        If ListClass Is Nothing Then ListClass = New ArrayList()
        ' intNum is changed on the result of Clones, not on cls itself.
        Dim wk As tblClass = cls.Clones()
        ' 教室として追加される位置の番号
        wk.intNum = gintRoom + ListClass.Count + 1
        ListClass.Add(wk)
    End Sub

    Public Sub AddList(ByVal cls As tblClass)
        ' Every name, the last one included, is followed by "、", so strTarget ends with a trailing
        ' "、".
        strTarget = strTarget & Trim(cls.strName) & "、"
    End Sub

    Public Sub AddListAll(ByVal cls As tblClass)
        strTarget = strTarget & Trim(cls.strName) & "、"
    End Sub
End Class
