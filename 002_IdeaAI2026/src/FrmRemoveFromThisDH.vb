''' <summary>
''' Dialog that lets the user choose which of the class, room, lesson and teacher checks to apply,
''' whether to remove all or only limited ones, and the day or hour kind. Choices persist through
''' GetSetting/SaveSetting under the "RemoveFromDH" section: they are restored on load and saved
''' whenever the form closes. The confirm button copies the choices into shared fields and returns
''' OK.
''' </summary>
Public Class FrmRemoveFromThisDH

	Private Sub FrmRemoveFromThisDH_Load(sender As Object, e As EventArgs) Handles Me.Load
		' Recentres only when the form's location falls outside mdi2020's desktop bounds; a
		' position already inside is kept.
		If Not (mdi2020.DesktopBounds.Contains(Me.Location)) Then
			Me.CenterToParent()
		End If
		Call getRegAndSetControls()
	End Sub

    Private Sub getRegAndSetControls()
        ' Stored strings convert to CheckState, so "0" is unchecked and "1" checked; only the
        ' teacher box defaults to checked.
        CheckB_Class.CheckState = GetSetting("ideaAI2026T", "RemoveFromDH", "checkC", "0")
        CheckB_Room.CheckState = GetSetting("ideaAI2026T", "RemoveFromDH", "checkR", "0")
        CheckB_Lesson.CheckState = GetSetting("ideaAI2026T", "RemoveFromDH", "checkL", "0")
        CheckB_Teach.CheckState = GetSetting("ideaAI2026T", "RemoveFromDH", "checkT", "1")

        RadioB_RemoveAll.Checked = CInt(GetSetting("ideaAI2026T", "RemoveFromDH", "checkRemAll", "0"))

		' F_Bol_LimitDH sets the mode: when true, Cancel is shown and the main button proposes a
		' transfer; otherwise it only closes.
		If F_Bol_LimitDH = True Then
			ButtonCancel.Visible = True
			ButtonFurikae.Text = "振替提案"
		Else
			ButtonCancel.Visible = False
			ButtonFurikae.Text = "閉じる"
		End If

        ' The radio pair is set from the same "checkRemAll" value: "0" selects limited ones and
        ' any other value selects all.
        If GetSetting("ideaAI2026T", "RemoveFromDH", "checkRemAll", "0") = "0" Then
            RadioB_RemoveLimitedOnes.Checked = True
        Else
            RadioB_RemoveAll.Checked = True
        End If

        ' A missing "kindofDH" value defaults to "2", which selects the day option.
        If GetSetting("ideaAI2026T", "RemoveFromDH", "kindofDH", "2") = "2" Then
            RadioB_NoDDay.Checked = True
        Else
            RadioB_NoDHour.Checked = True
        End If

        CheckB_AlwaysViewRemoveSettings.CheckState = GetSetting("ideaAI2026T", "RemoveFromDH", "AlwaysViewUI", 1)
    End Sub

    Private Sub saveRegAndSetControls()
        SaveSetting("ideaAI2026T", "RemoveFromDH", "checkC", CInt(CheckB_Class.CheckState).ToString())
        SaveSetting("ideaAI2026T", "RemoveFromDH", "checkR", CInt(CheckB_Room.CheckState).ToString())
        SaveSetting("ideaAI2026T", "RemoveFromDH", "checkL", CInt(CheckB_Lesson.CheckState).ToString())
        SaveSetting("ideaAI2026T", "RemoveFromDH", "checkT", CInt(CheckB_Teach.CheckState).ToString())

        Dim strRemAll As String
        ' These encodings mirror the load step: "0"/"1" for the remove-all choice and "2"/"1" for
        ' the day/hour kind.
        If RadioB_RemoveLimitedOnes.Checked = True Then
            strRemAll = "0"
        Else
            strRemAll = "1"
        End If
        SaveSetting("ideaAI2026T", "RemoveFromDH", "checkRemAll", strRemAll)

        Dim strDType As String
        If RadioB_NoDDay.Checked = True Then
            strDType = "2"
        Else
            strDType = "1"
        End If
        SaveSetting("ideaAI2026T", "RemoveFromDH", "kindofDH", strDType)
        SaveSetting("ideaAI2026T", "RemoveFromDH", "AlwaysViewUI", CInt(CheckB_AlwaysViewRemoveSettings.CheckState).ToString())
    End Sub

	Private Sub FrmRemoveFromThisDH_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		' Every close saves the control states, including Cancel and the confirm button.
		Call saveRegAndSetControls()
	End Sub

	Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
		Me.Close()
	End Sub

	Private Sub ButtonFurikae_Click(sender As Object, e As EventArgs) Handles ButtonFurikae.Click
        Dim intType As Integer
        If RadioB_NoDDay.Checked = True Then
            intType = 2
            F_Int_LimitDHType = 2
        Else
            intType = 1
            F_Int_LimitDHType = 1
        End If
        ' Each field is 0 when its box is unchecked, or intType when checked; for example, a
        ' checked teacher box gives intT = 1 with the hour option, or 1 × 2 = 2 with the day
        ' option.
        F_CRLT_LimitDHCRLT.intC = CheckB_Class.CheckState * intType
        F_CRLT_LimitDHCRLT.intR = CheckB_Room.CheckState * intType
        F_CRLT_LimitDHCRLT.intL = CheckB_Lesson.CheckState * intType
        F_CRLT_LimitDHCRLT.intT = CheckB_Teach.CheckState * intType
        F_Int_LimitAlwaysViewUI = CheckB_AlwaysViewRemoveSettings.CheckState

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

	Private Sub RadioB_RemoveAll_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_RemoveAll.CheckedChanged
		' Choosing remove-all sets F_Bol_LimitAll and disables the per-item group; choosing
		' limited ones re-enables it.
		If RadioB_RemoveAll.Checked = True Then
			F_Bol_LimitAll = True
            GroupB_LimitCRLT.Enabled = False
		Else
			F_Bol_LimitAll = False
            GroupB_LimitCRLT.Enabled = True
        End If
	End Sub
End Class
