' Records the current lesson's two-per-day option and special-period flag from the radio buttons
' and checkbox. The sign of each stored value carries the choice, and flipping it keeps the
' magnitude. Each accepted change first bumps TesuCNT and ItteCount and calls sItteL(lNO), then
' writes to Lesson(lNO) and repaints.
Partial Public Class frmLessonS
    Inherits Form

#Region "グローバル変数"

    '=====最後まで終了したかどうか

#End Region


#Region "span=ComboBoxGRADE、ComboBoxDEPT が変化するたびに、、、　時限リストの作成"

    '=====公比ラジオボタン２PＤに貼り付けられたラジオボタンの動き
    Private Sub RadioB_2PD_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioB_2PD_N.CheckedChanged, RadioB_2PD_Any.CheckedChanged

        If sender.Enabled = True Then
            ' Selecting one button raises CheckedChanged on both, so this test lets only the newly
            ' checked one act.
            If sender.Checked = True Then

                TesuCNT += 1

                ItteCount += 1

                sItteL(lNO)

                If RadioB_2PD_Any.Checked = True Then
                    If Lesson(lNO).int2PDState > 0 Then
                        ' Negative means "Any". For example, 3 becomes -3 and keeps its size.
                        Lesson(lNO).int2PDState = -Math.Abs(Lesson(lNO).int2PDState)
                    ElseIf Lesson(lNO).int2PDState = 0 Then
                        ' An unset zero takes a default size of 2.
                        Lesson(lNO).int2PDState = -2
                    End If
                Else
                    If Lesson(lNO).int2PDState < 0 Then
                        Lesson(lNO).int2PDState = Math.Abs(Lesson(lNO).int2PDState)
                    ElseIf Lesson(lNO).int2PDState = 0 Then
                        Lesson(lNO).int2PDState = 2
                    End If
                End If
                sfrmPaintALL()

            End If

        End If

    End Sub


    '=============特殊コマの存在
    Private Sub CheckBSpecialP_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBSpecialP.CheckedChanged

        If CheckBSpecialP.Enabled = True Then

            TesuCNT += 1

            ItteCount += 1

            sItteL(lNO)

            ' Zero takes the checkbox state directly. Otherwise only the sign is toggled.
            If Lesson(lNO).intSpecialP = 0 Then
                Lesson(lNO).intSpecialP = CType(CheckBSpecialP.CheckState, Integer)

            Else
                If Lesson(lNO).intSpecialP > 0 Then

                    Lesson(lNO).intSpecialP = -Math.Abs(Lesson(lNO).intSpecialP)

                Else
                    Lesson(lNO).intSpecialP = Math.Abs(Lesson(lNO).intSpecialP)
                End If
            End If

            ' Schedules are recomputed and repainted only when sFin is set.
            If sFin = True Then
                sJSSETALL(True)
                sfrmPaintALLnMe(Me, False)
            End If

        End If

    End Sub
#End Region


End Class
