' Mouse tracking for Pic1: a move starts a worker thread that runs ThreadPicMouseMove with that
' move's arguments, with at most one start admitted at a time through the inPicMouseMove flag and
' the state of MThread; leaving the picture redraws the stored header positions through Disp1.
Partial Public Class frmTenall2
    Inherits System.Windows.Forms.Form

    Private Sub LocationPointerDelete()
        If Pic1.Image Is Nothing Then Exit Sub

        Using gr = System.Drawing.Graphics.FromImage(CType(Pic1.Image, System.Drawing.Image))

            If HeaderOfGx > 0 OrElse HeaderOFGy > 0 Then
                Dim nx = HeaderOfGx
                Dim ny = HeaderOFGy
                ' The stored coordinates are zeroed before the redraw; for example, stored (5, 0)
                ' gives Disp1(5, 0, 0) and then Disp1(0, 0, 0).
                HeaderOfGx = 0
                HeaderOFGy = 0

                Disp1(nx, 0, 0, gr)

                Disp1(0, ny, 0, gr)

                Pic1.Refresh()
            End If
        End Using
    End Sub


    Private Sub Pic1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic1.MouseLeave

        LocationPointerDelete()
        mouseDowned = True

    End Sub
    ' Picbox Mouse Event Handles

    Private inPicMouseMove As Boolean
    Private Sub Pic1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseMove
        ' A move that arrives while a start is flagged is dropped, not queued.
        If inPicMouseMove = True Then Exit Sub
        If TimerP = True OrElse Pic1.Image Is Nothing Then
            inPicMouseMove = False
            Exit Sub
        End If
        If MThread IsNot Nothing Then
            ' A previous worker that is still running also drops this move.
            If MThread.ThreadState = System.Threading.ThreadState.Running Then
                inPicMouseMove = False
                Exit Sub
            End If
        End If
        Try
            inPicMouseMove = True
            ' The lambda captures this event's arguments for the worker.
            If Me.IsHandleCreated Then MThread = New System.Threading.Thread(Sub() ThreadPicMouseMove(eventArgs))
            If MThread IsNot Nothing Then
                MThread.Priority = System.Threading.ThreadPriority.AboveNormal
                MThread.Start()
            End If
        Catch ex As ObjectDisposedException
            inPicMouseMove = False
            Exit Sub
        Catch
        End Try

    End Sub

End Class
