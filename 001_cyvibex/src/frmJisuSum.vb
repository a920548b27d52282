Option Strict Off
Option Explicit On

''' <summary>
''' 計算期間内の確保可授業時数：期間の各日の授業のある時限（intJigen(k) &gt; 0）を月ごとに数え、
''' 授業日数と時数（日の重み ntype、1～10 以外は 10 を 10 で割った値）で示す。
''' </summary>
Friend Class frmJisuSum
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdSum As New System.Windows.Forms.DataGridView
    Friend WithEvents cmdClose As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.Name = "frmJisuSum"
        Me.Text = "期間内の確保可授業時数"
        Me.MdiParent = fmdiNenkan
        Me.ClientSize = New Size(360, 400)
        grdSum.SetBounds(8, 8, 344, 346)
        grdSum.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grdSum.AllowUserToAddRows = False
        grdSum.ReadOnly = True
        grdSum.RowHeadersVisible = False
        ' There are three columns: month name, lesson days and available hours, all filled by
        ' frmJisuSum_Load.
        grdSum.ColumnCount = 3
        grdSum.Columns(0).HeaderText = "月"
        grdSum.Columns(1).HeaderText = "授業日数"
        grdSum.Columns(2).HeaderText = "確保可時数"
        cmdClose.Text = "閉じる" : cmdClose.SetBounds(256, 364, 96, 28)
        cmdClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Controls.AddRange(New Control() {grdSum, cmdClose})
    End Sub

    ''' <summary>期間の月ごとの授業日数と時数（0 は合計）。</summary>
    Public Shared Sub CountHours(ByRef intDays() As Integer, ByRef dblHours() As Double)
        ' Index 0 holds the period total and 1 to 12 hold the month given by intNenGetu. The
        ' arrays are recreated, so each call starts from zero.
        ReDim intDays(12)
        ReDim dblHours(12)
        ' subJikanSu runs before JikanSu(1) and JikanSu(2) are read as the first and last day
        ' numbers of the loop.
        subJikanSu()
        For KNO As Integer = JikanSu(1) To JikanSu(2)
            ' Day numbers outside the Nenkan array are skipped, so a range that runs past the
            ' loaded year is clipped.
            If KNO < 1 OrElse KNO > Nenkan.Length - 1 Then Continue For
            Dim m As Integer = Nenkan(KNO).intNenGetu
            If m < 1 OrElse m > 12 Then Continue For
            Dim NENTYPE As Integer = Nenkan(KNO).ntype
            ' A day's weight is ntype in tenths. A day with ntype 5 and 4 periods adds 4 * 5 / 10
            ' = 2.0 hours. A value of 0, a negative value or one above 10 counts as 10, a full
            ' hour per period.
            If NENTYPE <= 0 Or NENTYPE > 10 Then NENTYPE = 10
            Dim n As Integer = 0
            For k As Integer = 1 To gintHMAX
                If Nenkan(KNO).intJigen(k) > 0 Then n = n + 1
            Next k
            ' A day with no periods set counts toward neither days nor hours.
            If n > 0 Then
                intDays(m) += 1 : intDays(0) += 1
                dblHours(m) += n * NENTYPE / 10 : dblHours(0) += n * NENTYPE / 10
            End If
        Next KNO
    End Sub

    Private Sub frmJisuSum_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim intDays() As Integer = Nothing
        Dim dblHours() As Double = Nothing
        CountHours(intDays, dblHours)
        grdSum.Rows.Clear()
        For m As Integer = 1 To 12
            ' Only months marked 1 in gintKeisan get a row. The total row comes from index 0, not
            ' from adding up the rows shown.
            If gintKeisan(m) = 1 Then grdSum.Rows.Add(gstrNENGETU(m), intDays(m), dblHours(m))
        Next m
        grdSum.Rows.Add("合計", intDays(0), dblHours(0))
        Me.Text = "期間内の確保可授業時数（" & PeriodStart & "/" & Trim(PeriodStartDay) & " - " & PeriodEnd & "/" & Trim(PeriodEndDay) & "）"
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
