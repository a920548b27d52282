Option Strict Off
Option Explicit On

''' <summary>
''' 学校の休業日（長期休業など）を期間で一括設定する。期間の各日を休み（intJigen(0) = 9、
''' 時限 0）にして、行事欄に名前を入れる。
''' </summary>
Friend Class frmKikan3
    Inherits frmKikanBase

    Friend WithEvents txtName As New System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New("frmKikan3", "学校の休業日の一括設定")
        txtName.Text = "休業日"
        AddField("名前", txtName)
    End Sub

    Protected Overrides Sub Apply(ByVal dStart As Date, ByVal dEnd As Date)
        SetHolidays(dStart, dEnd, Trim(txtName.Text))
    End Sub

    Public Shared Sub SetHolidays(ByVal dStart As Date, ByVal dEnd As Date, ByVal strName As String)
        Dim k As Short
        ' Day numbers outside 1 to Nenkan.Length - 1 are skipped, so dates past the loaded year
        ' change nothing.
        For hi As Short = DayIndex(dStart) To DayIndex(dEnd)
            If hi < 1 OrElse hi > Nenkan.Length - 1 Then Continue For
            Nenkan(hi).strMemo = strName
            For k = 1 To gintHMAX
                Nenkan(hi).intJigen(k) = 0
            Next k
            ' The value 9 in slot 0 is the holiday mark that frmKikan4.ClearHolidays looks for.
            ' Slots 1 to gintHMAX were already cleared.
            Nenkan(hi).intJigen(0) = 9
        Next hi
        gintUpdateFlg = 1
    End Sub
End Class
