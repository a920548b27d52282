' A single reusable form, got through Instance, offers lesson check boxes indexed 1 to
' gintSJyugyo. Callers set KindofDialog, LabelDescription, ButtonText and AREnabled before showing
' it. Load applies AREnabled to the boxes; AfterLoading then disables lesson gintSNO in mode 0, or
' shows the check-all and clear-all buttons otherwise, and swaps in the caller's texts.
Option Strict Off
Option Explicit On
Public Class frmSenCheck
    Inherits IdeaAI2026.frmSentakuBase
    Private Shared _instance As frmSenCheck
    Public Shared ReadOnly Property Instance() As frmSenCheck
        Get
            ' A disposed form cannot be shown again, so a new one replaces it; otherwise the same
            ' form and its field values are reused.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSenCheck()
            End If
            Return _instance
        End Get
    End Property
    Public KindofDialog As Integer    '0:開始授業選択　1:選択授業選択
    Friend LabelDescription As String = ""
    Friend ButtonText As String = ""
    Friend AREnabled() As Boolean
    Private Sub frmSenCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If Not mdi2020.DesktopBounds.Contains(Me.Location) Then Me.CenterToParent()

        If Not AREnabled Is Nothing Then
            ' Index 0 is unused, so six lessons need Length 7; a shorter array is ignored
            ' entirely.
            If AREnabled.Length - 1 >= gintSJyugyo Then
                For J As Integer = 1 To gintSJyugyo
                    chkSenPrn3(J).Enabled = AREnabled(J)
                Next
            End If
        End If

    End Sub

    Public Overrides Sub AfterLoading()

        If KindofDialog = 0 Then
            For J As Integer = 1 To gintSJyugyo
                ' A gintSNO of zero or less disables no box.
                If gintSNO > 0 Then
                    If gintSNO = J Then chkSenPrn3(J).Enabled = False
                End If
            Next
        Else                    '1:選択授業選択
            _comSenPrn1_2.Visible = True
            _comSenPrn1_3.Visible = True
        End If

        ' Empty strings keep the designer's texts.
        If LabelDescription <> "" Then
            Label1.Text = LabelDescription
        End If
        If ButtonText <> "" Then
            _comSenPrn3_0.Text = ButtonText
        End If

    End Sub

    Private Sub _comSenPrn1_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_2.Click
        For J As Integer = 1 To gintSJyugyo
            ' Disabled boxes keep their current state.
            If chkSenPrn3(J).Enabled Then chkSenPrn3(J).CheckState = CheckState.Checked
        Next
    End Sub


    Private Sub _comSenPrn1_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comSenPrn1_3.Click
        For J As Integer = 1 To gintSJyugyo
            chkSenPrn3(J).CheckState = CheckState.Unchecked
        Next
    End Sub
End Class
