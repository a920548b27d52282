Option Strict Off
Option Explicit On

''' <summary>
''' 学校の休業日を期間で一括解除する。期間の休みの日（日曜と、土曜休みのときの土曜を除く）を
''' 授業日に戻し（日課のある日は各時限 1）、行事欄を空ける。
''' </summary>
Friend Class frmKikan4
    Inherits frmKikanBase

    Public Sub New()
        MyBase.New("frmKikan4", "学校の休業日の一括解除")
    End Sub

    Protected Overrides Sub Apply(ByVal dStart As Date, ByVal dEnd As Date)
        ClearHolidays(dStart, dEnd)
    End Sub

    Public Shared Sub ClearHolidays(ByVal dStart As Date, ByVal dEnd As Date)
        Dim k As Short
        For hi As Short = DayIndex(dStart) To DayIndex(dEnd)
            If hi < 1 OrElse hi > Nenkan.Length - 1 Then Continue For
            ' Only days carrying the holiday mark 9 are changed. Other days in the range keep
            ' their periods and memo.
            If Nenkan(hi).intJigen(0) <> 9 Then Continue For
            If Nenkan(hi)._weekday = 6 Then Continue For
            ' Weekday 6 is always left as a holiday. Weekday 5 is left as a holiday when
            ' GintNoDoyoubi is 0.
            If Nenkan(hi)._weekday = 5 AndAlso GintNoDoyoubi = 0 Then Continue For
            ' The memo is reset to ten spaces, not to an empty string.
            Nenkan(hi).strMemo = "          "
            Nenkan(hi).intJigen(0) = 0
            For k = 1 To gintHMAX
                ' Each period becomes 1 on days with intDayindex above 0, and 0 otherwise.
                Nenkan(hi).intJigen(k) = If(Nenkan(hi).intDayindex > 0, 1, 0)
            Next k
        Next hi
        gintUpdateFlg = 1
    End Sub
End Class
