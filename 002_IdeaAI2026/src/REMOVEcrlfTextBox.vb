' A TextBox that strips carriage returns and line feeds on every change and, once inside a form,
' removes or warns about commas depending on the host form and the control's Name. Each assignment
' to Text re-enters OnTextChanged, so the cleanup runs again on the corrected text.
Imports System.Windows.Forms

Public Class REMOVEcrlfTextBox
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        Dim buf As String = Me.Text.ToString
        Try
            'CRLF禁止は ParentFormがないと、エラーになるのでここに記載 '****************************************************【禁則文字チェック】
            If buf.Contains(Chr(13)) OrElse buf.Contains(Chr(10)) Then
                Me.Text = buf.Replace(Chr(13), "").Replace(Chr(10), "").Replace("""", "")
                Exit Sub
            End If

            If Me.Parent IsNot Nothing AndAlso buf.Contains(",") Then
                Dim fo As Windows.Forms.Control = Me.Parent
                Dim i As Integer = 0
                ' Climbs at most 20 parents to the enclosing Form; if the chain ends first, fo is
                ' Nothing, fo.GetType throws, and the Catch below leaves the comma in place.
                Do While fo IsNot Nothing AndAlso Not TypeOf fo Is Windows.Forms.Form AndAlso i < 20
                    fo = fo.Parent
                    i += 1
                Loop
                Dim t As Type = fo.GetType

                Select Case True
                    ' Hosts in this list keep commas untouched.
                    Case t Is PrnSetT.GetType, t Is PrnSet2.GetType, t Is PrnPICS.GetType, _
                         t Is frmTsuika.GetType, t Is frmSetteiWZ1b.GetType, t Is frmSetteiWZ1a.GetType, t Is frmMeisyoAdd.GetType, _
                         t Is frmMerBName.GetType, t Is frmOption.GetType, t Is frmSetteiWZ.GetType

                    Case t Is frmSetteiWZ2.GetType
                        If Me.Name = "textID" OrElse Me.Name = "TextName" Then
                            Me.Text = buf.Replace(",", "")
                            MessageBox.Show(mdi2020.Instance, "データにコンマ文字を含めることはできません。", "禁則文字列", MessageBoxButtons.OK)
                        End If
                    Case Else
                        MessageBox.Show(mdi2020.Instance, "データにコンマ文字を含めることはできません。", "禁則文字列", MessageBoxButtons.OK)
                        ' With Ctrl held, OK on the second prompt keeps the comma and Cancel
                        ' strips it; without Ctrl it is stripped after the warning.
                        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                            If MessageBox.Show(mdi2020.Instance, "データにコンマ文字を含めることはできません。強制的に実行すると、データが破損する可能性が高いです。続行しますか？", "禁則文字列", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                            Else
                                Me.Text = buf.Replace(",", "")
                            End If
                        Else
                            Me.Text = buf.Replace(",", "")
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
        ' When Text was rewritten in the comma check, the nested call has already raised this event once.
        MyBase.OnTextChanged(e)
    End Sub

    Public Sub ForceLeave()
        Me.OnLeave(New EventArgs)
    End Sub


End Class
