' Reruns a grid's cell-change handler for each selected cell, choosing the grid from the active
' tab of setTabs.
Option Explicit On

Imports IdeaAI2026.Define
Imports IdeaAI2026.frmTsuika


Partial Public Class frmTsuika
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each selected cell causes one handler call for its row, so a row with three selected cells
    ''' is handled three times.
    ''' </summary>
    Private Sub ButtonR_KinColor_Click(sender As Object, e As EventArgs) Handles ButtonR_KinColor.Click

        ' Tab indexes 0 to 3 map to DGVclass, DGVroom, DGVLesson and DGVteach in turn; any other
        ' index does nothing.
        Select Case setTabs.SelectedIndex
            Case 0
                If DGVclass.SelectedCells IsNot Nothing Then
                    For Each cell As DataGridViewCell In DGVclass.SelectedCells
                        ' Column 1 is always passed, whatever column the cell is in, so the
                        ' handler behaves as though column 1 of that row changed; the button is
                        ' passed as sender.
                        DGVclass_CellValueChanged(sender, New DataGridViewCellEventArgs(1, cell.RowIndex))
                    Next
                End If
            Case 1
                If DGVroom.SelectedCells IsNot Nothing Then
                    For Each cell As DataGridViewCell In DGVroom.SelectedCells
                        DGVroom_CellValueChanged(sender, New DataGridViewCellEventArgs(1, cell.RowIndex))
                    Next
                End If
            Case 2
                If DGVLesson.SelectedCells IsNot Nothing Then
                    For Each cell As DataGridViewCell In DGVLesson.SelectedCells
                        DGVLesson_CellValueChanged(sender, New DataGridViewCellEventArgs(1, cell.RowIndex))
                    Next
                End If
            Case 3
                If DGVteach.SelectedCells IsNot Nothing Then
                    For Each cell As DataGridViewCell In DGVteach.SelectedCells
                        DGVteach_CellValueChanged(sender, New DataGridViewCellEventArgs(1, cell.RowIndex))
                    Next
                End If

        End Select
    End Sub

End Class
