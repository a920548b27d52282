Option Strict Off
Option Explicit On

''' <summary>
''' 残り駒の解析。学習（駒入れ）の終わりに、入らなかった駒の多いもの（授業・選択授業・クラス・
''' 先生・学年・曜日）を多い順に並べて見せる。数は AI2020 の AnCountOf… が持つ。
''' </summary>
Public Class FrmAssistAI
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextReport As New TextBox

    Public Sub New()
        MdiParent = mdi2020.Instance
        Me.Name = "FrmAssistAI"
        Me.Text = "残り駒の解析"
        Me.ClientSize = New Size(420, 460)
        TextReport.Multiline = True
        TextReport.ReadOnly = True
        TextReport.ScrollBars = ScrollBars.Vertical
        TextReport.Dock = DockStyle.Fill
        Me.Controls.Add(TextReport)
    End Sub

    Private Sub FrmAssistAI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The report is built once when the form loads, so later count changes show only if
        ' FrmAssistAI_Paint is called again.
        FrmAssistAI_Paint(Me)
    End Sub

    Private Shared Sub AddTop(Of K)(ByVal sb As System.Text.StringBuilder, ByVal title As String, ByVal d As Dictionary(Of K, Integer), ByVal getName As Func(Of K, String))
        ' A missing or empty tally adds nothing, not even its heading.
        If d Is Nothing OrElse d.Count = 0 Then Exit Sub
        sb.AppendLine("【" & title & "】")
        ' Only the ten highest counts are listed, and because OrderByDescending is stable, equal
        ' counts keep the dictionary's enumeration order.
        For Each kv In d.OrderByDescending(Function(x) x.Value).Take(10)
            Dim s As String
            Try
                s = getName(kv.Key)
            Catch ex As Exception
                ' A key whose name lookup throws is still listed, shown by its raw key value.
                s = kv.Key.ToString()
            End Try
            sb.AppendLine("  " & s & "　" & kv.Value & " 回")
        Next
        sb.AppendLine()
    End Sub

    Public Sub FrmAssistAI_Paint(ByVal eventSender As Object)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("入らなかった回数の多いもの（多い順、" & CStr(AnIntOptLearns) & " 周の解析）")
        sb.AppendLine()
        ' A lesson is named by the class, subject and teacher of its first CRLT entry, joined by
        ' spaces.
        AddTop(sb, "授業", AnCountOfJUGYO, Function(j) Trim(Class_Renamed(JUGYO(j).CRLT(0).intC).strName) & " " & Trim(Lesson(JUGYO(j).CRLT(0).intL).strName) & " " & Trim(Teach(JUGYO(j).CRLT(0).intT).strName))
        AddTop(sb, "選択・合同・展開・ＴＴ授業", AnCountOfSentaku, Function(s) Trim(Sentaku(s).strName))
        AddTop(sb, "クラス", AnCountOfClass, Function(c) Trim(Class_Renamed(c).strName))
        AddTop(sb, "先生", AnCountOfTeach, Function(t) Trim(Teach(t).strName))
        AddTop(sb, "学年", AnCountOfGakunen, Function(g) Trim(g))
        AddTop(sb, "曜日", AnCountOfYohbi, Function(d) Trim(gstrDay(d)))
        ' The report replaces the whole text box contents, so each call rebuilds it from the
        ' current counts.
        TextReport.Text = sb.ToString()
    End Sub
End Class
