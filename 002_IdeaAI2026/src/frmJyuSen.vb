''クラス名 :frmJyuSen
''機能     :指定された授業の選択ダイアログ
Public Class frmJyuSen
    Inherits frmJyugyoBase
    ''' <summary>
    ''' Selects the dialog mode: 0 keeps the name text box and applies the 50-item limit in Closes,
    ''' while any value above 0 hides the text box and shows the check-all and clear-all buttons.
    ''' </summary>
    Friend KindofDialog As Integer = 0
    Friend LabelDescription As String = ""
    Friend ButtonText As String = ""
    ''' <summary>
    ''' Holds one entry per lesson, starting at index 1, for whether that lesson's check box can be
    ''' changed; index 0 is not read.
    ''' </summary>
    Friend AREnabled() As Boolean

    ''' <summary>
    ''' Returns False only when the selection is rejected; otherwise it returns True.
    ''' </summary>
    Public Overrides Function Closes() As Boolean
        'INPUT:  なし                                                      *
        'OUTPUT: True 出力可
        '        False 出力不可
        'RETURN: なし                                                      *

        Dim i As Integer
        If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then

            ' Element 0's iNum is reset before counting, so it ends up holding the number of
            ' lessons checked.
            prin.gintPrnOptJyu(0).iNum = 0
            For i = 1 To Define.gintJyugyo
                If chkSenPrn3(i).CheckState = CheckState.Checked Then
                    prin.gintPrnOptJyu(i).FLG = 1
                    prin.gintPrnOptJyu(0).iNum += 1
                Else
                    prin.gintPrnOptJyu(i).FLG = 0
                End If
            Next

            ' For example, 51 checked lessons in mode 0 shows the message, sets the result to
            ' Cancel and returns False. The FLG values written above stay set.
            If KindofDialog = 0 And prin.gintPrnOptJyu(0).iNum > 50 Then
                MessageBox.Show(mdi2020.Instance, "選択授業へ変換できる項目数は、50項目までです。", "展開数の上限オーバー")
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Return False
            End If
            ' The entered name is stored globally so that the next Load fills it back into the
            ' text box.
            If Me.TextB_SentakuName.Text <> "" Then
                Define2.GStrConvertSentakuName = Me.TextB_SentakuName.Text
            Else
                Define2.GStrConvertSentakuName = ""
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Return True
        ElseIf Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Return True
        End If
    End Function

    Public Overrides Sub Loading()

        Dim i As Integer
        ' ''表示する項目のチェック状態を読み込みます。
        MyBase.Loading()
        ' Empty description and button text leave the existing label and button text unchanged.
        If KindofDialog > 0 Then
            TextB_SentakuName.Visible = False
            _comSenPrn1_2.Visible = True
            _comSenPrn1_3.Visible = True
        End If
        If LabelDescription <> "" Then
            Label1.Text = LabelDescription
        End If
        If ButtonText <> "" Then
            _comSenPrn3_0.Text = ButtonText
        End If
        If AREnabled IsNot Nothing Then
            ' Applied only when the array covers every lesson: with gintJyugyo = 10 the array
            ' needs at least 11 elements, otherwise nothing is changed.
            If AREnabled.Length - 1 >= Define.gintJyugyo Then
                For i = 1 To Define.gintJyugyo
                    chkSenPrn3(i).Enabled = AREnabled(i)
                Next
            End If
        End If
    End Sub

    Private Sub frmJyuSen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form is centred on its parent only when its current location lies outside the main
        ' window's desktop bounds.
        If My.Forms.mdi2020.DesktopBounds.Contains(Me.Location) = False Then
            Me.CenterToParent()
        End If

        If Define2.GStrConvertSentakuName <> "" Then
            TextB_SentakuName.Text = Define2.GStrConvertSentakuName
        End If
    End Sub

    Private Sub _comSenPrn1_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn1_2.Click

        Dim intIndex As Integer

        For intIndex = 1 To Define.gintJyugyo
            ' Check-all skips disabled boxes, but clear-all below unchecks every box, disabled
            ' ones included.
            If chkSenPrn3(intIndex).Enabled = True Then
                chkSenPrn3(intIndex).CheckState = System.Windows.Forms.CheckState.Checked
            End If
        Next
    End Sub

    Private Sub _comSenPrn1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _comSenPrn1_3.Click

        Dim intIndex As Integer

        For intIndex = 1 To Define.gintJyugyo
            chkSenPrn3(intIndex).CheckState = System.Windows.Forms.CheckState.Unchecked
        Next
    End Sub

End Class
