' Dialog that subJyugyoGet fills with the per-grade class counts and with the grades the file
' names but no class holds. When shown, it lists the grades by class count, most first, and names
' the first such grade.
Partial Public Class frmSetteiWZKantanFix
    Property listNotUsedGakunens As List(Of Integer)
    Property dicUsedGakunens As Dictionary(Of Integer, Integer)
    Property dicReplaceGakunens As Dictionary(Of Integer, Integer)
    Private Sub frmSetteiWZKantanFix_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        txtMessage.AppendText($"最初に選んだのは「{gstrNEN(dicUsedGakunens.OrderByDescending(Function(x) x.Value).First.Key)}」，多い順{Environment.NewLine}")
        For Each wkKey As KeyValuePair(Of Integer, Integer) In dicUsedGakunens.OrderByDescending(Function(x) x.Value)
            Select Case wkKey.Value
                Case Is = 1
                    txtMessage.AppendText($"「{gstrNEN(wkKey.Key)}」，クラス数=1{Environment.NewLine}")
                Case Else
                    txtMessage.AppendText($"「{gstrNEN(wkKey.Key)}」，クラス数={wkKey.Value}{Environment.NewLine}")
            End Select

        Next
        ' Only the first unmatched grade is named, and the list must hold at least one, which
        ' subJyugyoGet ensures.
        txtMessage.AppendText($"{gstrNEN(listNotUsedGakunens.First)}はコンピュータの設定がありません。該当する生徒がいない可能性があります。{Environment.NewLine}"
            )
        txtMessage.AppendText($"対応するコンピュータの設定がない学年は削除し，クラス数が１増えるように操作しました。"
            )
    End Sub
End Class
