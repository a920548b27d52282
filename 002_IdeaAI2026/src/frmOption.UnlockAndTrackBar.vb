' Handles events on the options form: it clears selected cells in the CLTEAB grid and writes the
' changes into wkAfterCLTEs, saves two check-box settings with SaveSetting under the OPTION
' section, and builds a tooltip for the search-depth track bar from gintSIKO and the CPU figures.
' The grid handler raises the update counters and flag before it edits anything. It then redraws
' the grid.
Option Explicit On
Imports IdeaAI2026.Define

Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

#Region "CLTEAB設定"
    Private Sub DGV_CLTEAB_Deleted() Handles DGV_CLTEAB.Deleted
        If DGV_CLTEAB.SelectedCells Is Nothing Then Exit Sub
        If DGV_CLTEAB.SelectedCells.Count <= 0 Then Exit Sub

        ' Collects rows whose column-1 cell is empty. The HashSet keeps each row once even when
        ' several of its cells are selected, so the reset after the loop runs once per row.
        Dim d As New HashSet(Of Integer)
        'DB更新の必要があることをフラグ
        TesuCNT += 1 : ItteCount += 1 : gintUpdateFlg = 1 : sItteO()

        For Each tC As DataGridViewCell In DGV_CLTEAB.SelectedCells
            ' Column 0 is never touched.
            If tC.ColumnIndex > 0 Then
                Dim row As Integer = tC.RowIndex
                Dim clm As Integer = tC.ColumnIndex
                Select Case clm
                    Case 1
                        If tC.Value = "" Then
                            d.Add(row)
                        End If
                    Case 2, 3, 4
                        'セル番号の入力があった場合
                        Try
                            ' wkAfterCLTEs is indexed one below the grid column, so grid column 3
                            ' maps to wkAfterCLTEs(2, row). Any exception is swallowed, and the
                            ' cell then keeps its text.
                            wkAfterCLTEs(clm - 1, row) = 0
                            tC.Value = ""
                        Catch ex As Exception
                        End Try
                    Case Else
                        tC.Value = ""
                End Select
            End If
        Next
        If d.Count > 0 Then
            For Each r As Integer In d
                ' Each collected row gets its first slot set back to wkAfterTypeOfCLTE.
                wkAfterCLTEs(0, r) = wkAfterTypeOfCLTE
            Next
        End If

        ' Redraws after the array edits, then hides the combo box and returns focus to the grid.
        draw_DGV_CLTEAB() : ComboL_CLTEAB.Visible = False : DGV_CLTEAB.Focus()
    End Sub
#End Region

    Private Sub CheckB_ZenkaijoUnlockAll_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_ZenkaijoUnlockAll.CheckStateChanged
        If CheckB_ZenkaijoUnlockAll.Checked = True Then
            ' The value is 5 when checked and 0 otherwise, and the same value is stored under
            ' GSPFLGZenkaijoUnlock.
            gSPFlgUnlockAll = 5
        Else
            gSPFlgUnlockAll = 0
        End If
        SaveSetting("ideaAI2026T", "OPTION", "GSPFLGZenkaijoUnlock", gSPFlgUnlockAll)
    End Sub

    Private Sub CheckB_NoOverKakutei_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_NoOverKakutei.CheckStateChanged
        ' Until sFin is True, state changes neither set GintKAKUTEI_NoOverlap nor save it.
        If sFin = False Then Exit Sub
        If CheckB_NoOverKakutei.CheckState = CheckState.Unchecked Then
            GintKAKUTEI_NoOverlap = 0
        Else '  CheckState.Checked,CheckState.Indeterminate
            GintKAKUTEI_NoOverlap = 1
        End If
        SaveSetting("ideaAI2026T", "OPTION", "NOVKAKU", GintKAKUTEI_NoOverlap)
    End Sub

    Private Sub TrackBar_ginstSIKO_MouseMove(sender As Object, e As MouseEventArgs) Handles TrackBar_ginstSIKO.MouseMove
        ' This Static flag stays set while the tooltip is built, so a nested call returns at once.
        ' It is cleared at the end.
        Static bln As Boolean = False
        If bln = True Then Exit Sub
        bln = True


        Dim msJuroRO As String = vbCrLf + "　自動駒入れでは非推奨です"
        Dim msJuroRA As String = vbCrLf + "　赤駒自動振替では場合により非常に時間がかかります"

        ' Each warning is dropped when gintSIKO is at or below the threshold for the core count.
        ' For example, with 4 cores and gintSIKO 9, the first warning stays (9 > 8) and the second
        ' is dropped (9 <= 13).
        Select Case GIntCPUCores
            Case Is <= 3
                If gintSIKO <= 6 Then msJuroRO = ""
                If gintSIKO <= 10 Then msJuroRA = ""
            Case 4, 5
                If gintSIKO <= 8 Then msJuroRO = ""
                If gintSIKO <= 13 Then msJuroRA = ""
            Case 6, 7, 8, 9
                If gintSIKO <= 8 Then msJuroRO = ""
                If gintSIKO <= 15 Then msJuroRA = ""
            Case 10, 11, 12, 13, 14
                If gintSIKO < 10 Then msJuroRO = ""
                If gintSIKO <= 15 Then msJuroRA = ""
                If GIntCPUFRQ >= 2500 Then If gintSIKO <= 16 Then msJuroRA = ""
            Case Is > 14
                If gintSIKO <= 10 Then msJuroRO = ""
                If gintSIKO <= 16 Then msJuroRA = ""
                If GIntCPUFRQ > 3500 OrElse GIntRealCPUCores >= 16 Then If gintSIKO <= 18 Then msJuroRA = ""
        End Select

        If gintSIKO <= 2 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "速度優先" & msJuroRO & msJuroRA)
        ElseIf gintSIKO < 6 Then
            ' The label shows the offset from the band start. For example, gintSIKO 4 gives 速度優先 +
            ' 2, and 8 gives 標準 + 2.
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "速度優先 + " & gintSIKO - 2.ToString & msJuroRO & msJuroRA)
        ElseIf gintSIKO = 6 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "標準" & msJuroRO & msJuroRA)
        ElseIf gintSIKO < 10 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "標準 + " & gintSIKO - 6.ToString & msJuroRO & msJuroRA)
        ElseIf gintSIKO = 10 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "深読み優先" & msJuroRO & msJuroRA)
        ElseIf gintSIKO < 15 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "深読み優先 + " & gintSIKO - 10.ToString & msJuroRO & msJuroRA)
        ElseIf gintSIKO = 15 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "準熟考" & msJuroRO & msJuroRA)
        ElseIf gintSIKO < 18 Then
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "準熟考 + " & gintSIKO - 15.ToString & msJuroRO & msJuroRA)
        Else
            ToolTip2.SetToolTip(TrackBar_ginstSIKO, "熟考" & msJuroRO & msJuroRA)
        End If

        bln = False
    End Sub
End Class
