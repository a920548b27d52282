Option Strict Off
Option Explicit On

''' <summary>
''' 集計の計算期間（開始日と終了日、年度内）を決める。PeriodStart/PeriodStartDay、
''' PeriodEnd/PeriodEndDay と月ごとの gintKeisan を書き換える。
''' </summary>
Friend Class frmKikan
    Inherits frmKikanBase

    Public Sub New()
        MyBase.New("frmKikan", "計算期間")
    End Sub

    ''' <summary>いまの計算期間（年度の外なら年度の初日・最終日）から始める。</summary>
    Protected Overrides Sub SetDates(ByVal dFirst As Date, ByVal dLast As Date)
        Dim d As Date
        ' The stored period is rebuilt as "year/month/day". If it is not a valid date, or lies
        ' outside the year, the picker falls back to the first or last day of the year.
        If IsDate(PeriodStart & "/" & Trim(PeriodStartDay)) Then d = CDate(PeriodStart & "/" & Trim(PeriodStartDay)) Else d = dFirst
        If d >= dFirst AndAlso d <= dLast Then dtpStart.Value = d Else dtpStart.Value = dFirst
        If IsDate(PeriodEnd & "/" & Trim(PeriodEndDay)) Then d = CDate(PeriodEnd & "/" & Trim(PeriodEndDay)) Else d = dLast
        If d >= dFirst AndAlso d <= dLast Then dtpEnd.Value = d Else dtpEnd.Value = dLast
    End Sub

    Protected Overrides Sub Apply(ByVal dStart As Date, ByVal dEnd As Date)
        SetPeriod(dStart, dEnd)
    End Sub

    ''' <summary>期間を年月（gstrNENGETU の形）と日（2 文字右寄せ）で置き、月ごとの計算印を付け直す。</summary>
    Public Shared Sub SetPeriod(ByVal dStart As Date, ByVal dEnd As Date)
        ' A start of 2024-04-05 gives PeriodStart "2024/4" and PeriodStartDay " 5". The month has
        ' no leading zero, so it can match gstrNENGETU entries.
        PeriodStart = Format(dStart.Year, "###0") & "/" & Format(dStart.Month, "#0")
        PeriodStartDay = Strings.Right(" " & dStart.Day.ToString, 2)
        PeriodEnd = Format(dEnd.Year, "###0") & "/" & Format(dEnd.Month, "#0")
        PeriodEndDay = Strings.Right(" " & dEnd.Day.ToString, 2)
        Dim intFK As Short = 0
        ' The flag is set before the month is marked and cleared after it, so both end months get
        ' 1. For a start in month 2 and an end in month 4, months 2 to 4 are 1 and the rest 0. If
        ' PeriodStart matches no entry, every month is 0.
        For i As Integer = 1 To 12
            If PeriodStart = gstrNENGETU(i) Then intFK = 1
            gintKeisan(i) = intFK
            If PeriodEnd = gstrNENGETU(i) Then intFK = 0
        Next
        gintUpdateFlg = 1
        ' The report window is refreshed only if it is showing, so it shows the new period at
        ' once.
        If frmReport.Visible Then frmReport.frmReport_Paint(frmReport)
    End Sub
End Class
