Option Strict Off
Option Explicit On

Partial Module Define

    Partial Structure tblLesson
        ''' <summary>
        ''' 帯の時間割での「連日にしない」指定。帯でも週の指定（int2DayWKEND）と同じ値を使う
        ''' </summary>
        ReadOnly Property int2DayOBI As Integer
            Get
                ' Has no field of its own: it always equals int2DayWKEND, so changing the weekly
                ' setting changes this value too.
                Return int2DayWKEND
            End Get
        End Property
    End Structure

End Module
