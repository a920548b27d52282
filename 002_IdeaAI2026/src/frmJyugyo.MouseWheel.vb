' Lets the mouse wheel over Picture1 move the highlighted cell in grdJyu, and lets wheel and click
' focus follow the child control under the pointer. The wheel handler reads and updates the shared
' row index JNO and grid column JCNO, selects the new grid cell and, on column moves, repaints
' through frmJyugyo_Paint. The three childcontrol handlers share currentMouseOverControl: the
' enter handler records the hovered non-container control, and the wheel and mouse-up handlers
' make that control active when the event came from a different control.
Option Strict On

Partial Public Class frmJyugyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by childcontrolmouseEnter and stays Nothing until a non-container control has been
    ''' entered.
    ''' </summary>
    Private currentMouseOverControl As Control
    ''' <summary>
    ''' Does nothing while Ctrl and Alt are both held, or when Define.GintMoveWithXButtonWheel is
    ''' zero or less. Wheel up (positive Delta) moves left or up, and wheel down moves right or
    ''' down. Shift moves by row; otherwise the move is by column group.
    ''' </summary>
    Private Sub Picture1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseWheel
        'マウスホイール イベント

        '制御キーの状態 (Control,Shift,Altのどのキーが押されているか調べる)

        If (System.Windows.Forms.Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso (System.Windows.Forms.Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
        Else
            If Define.GintMoveWithXButtonWheel > 0 Then
                Dim i As Integer
                If e.Delta > 0 Then

                    If grdJyu.SelectedCells.Count > 0 Then
                        If JNO > 0 Then
                            If JCNO > 0 Then
                                If JNO <= Define.gintJyugyo Then
                                    If (System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                                        JNO -= 1
                                        ' Clamps at the first row, so Shift+wheel up on row 1
                                        ' reselects the same cell.
                                        If JNO < 1 Then JNO = 1
                                        grdJyu.ClearSelection()
                                        grdJyu.Item(JCNO, JNO).Selected = True
                                    Else
                                        ' Grid column JCNO maps to intNKJH(JCNO - 6), so grid
                                        ' columns 1 to 6 hold no lesson data. A group is a run of
                                        ' adjacent columns with the same intJnum.
                                        i = Define.JUGYO(JNO).intNKJH(JCNO - 6).intJnum
                                        Dim wkColBangou As Integer
                                        ' wkColBangou counts wraps, which ends the loop after a
                                        ' wrap even when every column shares one intJnum. Example
                                        ' with intJnum [3,3,5,5,5] at indexes 1 to 5 and JCNO = 9:
                                        ' i = 5, JCNO drops to 8 (value 3), and the inner loop
                                        ' steps back to 7. The result is the first column of the
                                        ' previous group.
                                        Do While (Define.JUGYO(JNO).intNKJH(JCNO - 6).intJnum = i) AndAlso wkColBangou <= 1
                                            JCNO -= 1
                                            If JCNO <= 6 Then
                                                ' Passing column 7 wraps to the last used column,
                                                ' numMAX + 6.
                                                JCNO = Define.JUGYO(JNO).numMAX + 6
                                                wkColBangou += 1
                                            End If
                                            ' Backs up to the leftmost column of the group just
                                            ' reached, so the selection always lands on a group's
                                            ' start.
                                            Do While JCNO - 6 - 1 > 0
                                                If Define.JUGYO(JNO).intNKJH(JCNO - 6 - 1).intJnum = Define.JUGYO(JNO).intNKJH(JCNO - 6).intJnum Then
                                                    JCNO -= 1
                                                Else
                                                    Exit Do
                                                End If
                                            Loop
                                        Loop
                                        grdJyu.ClearSelection()
                                        grdJyu.Item(JCNO, JNO).Selected = True
                                        frmJyugyo_Paint(Me, True)
                                    End If
                                Else
                                End If
                            Else
                            End If
                        Else
                        End If
                    Else
                    End If

                Else
                    If grdJyu.SelectedCells.Count > 0 Then
                        If JNO > 0 Then
                            If JCNO > 0 Then
                                If JNO <= Define.gintJyugyo Then
                                    If (System.Windows.Forms.Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                                        JNO += 1
                                        ' Clamps at the last row, Define.gintJyugyo.
                                        If JNO > Define.gintJyugyo Then JNO = Define.gintJyugyo
                                        grdJyu.ClearSelection()
                                        grdJyu.Item(JCNO, JNO).Selected = True
                                    Else
                                        i = Define.JUGYO(JNO).intNKJH(JCNO - 6).intJnum
                                        Dim wkColBangou As Integer
                                        ' Steps right until intJnum changes. With the example
                                        ' above, JCNO = 7 moves through 8 and stops at 9, which is
                                        ' the first column of the next group.
                                        Do While (Define.JUGYO(JNO).intNKJH(JCNO - 6).intJnum = i) AndAlso wkColBangou <= 1
                                            JCNO += 1
                                            If JCNO - 6 > Define.JUGYO(JNO).numMAX Then
                                                ' Passing numMAX wraps to grid column 7, the first
                                                ' data column, and stops the search there.
                                                JCNO = 7
                                                wkColBangou += 1
                                                Exit Do
                                            End If
                                        Loop
                                        grdJyu.ClearSelection()
                                        grdJyu.Item(JCNO, JNO).Selected = True
                                        frmJyugyo_Paint(Me, True)
                                    End If
                                Else
                                End If
                            Else
                            End If
                        Else
                        End If
                    Else
                    End If

                End If
            End If
        End If

    End Sub
    Private Sub childcontrolmousewheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Ignores wheel events from container controls. Otherwise, when the event came from a
        ' control other than the one under the pointer, focus moves to the hovered one.
        If (TypeOf sender Is ContainerControl) Then
        Else
            If sender Is currentMouseOverControl Then
            Else
                ' The TypeOf test is False while the field is Nothing, so focus is left unchanged
                ' before any control has been entered.
                If TypeOf currentMouseOverControl Is Control Then
                    Me.ActiveControl = currentMouseOverControl
                Else
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' A click anywhere moves focus to the last hovered control, without the container check.
    ''' </summary>
    Private Sub childcontrolmouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender Is currentMouseOverControl Then
        Else
            If TypeOf currentMouseOverControl Is Control Then
                Me.ActiveControl = currentMouseOverControl
            Else
            End If
        End If
    End Sub
    Private Sub childcontrolmouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Container controls are skipped, so the field keeps the innermost non-container control
        ' entered.
        If TypeOf sender Is Control AndAlso Not TypeOf sender Is ContainerControl Then
            currentMouseOverControl = DirectCast(sender, Control)
        Else
        End If
    End Sub

End Class
