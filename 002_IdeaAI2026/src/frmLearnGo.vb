' A settings dialog for a learning run. SettingLoad reads stored values from the per-user VB
' settings store into shared globals and mirrors them onto the controls. While the form is open,
' control events write each change straight back into those globals. On closing, the learn count
' and type are copied from the controls, the save folder is accepted only if it exists, and
' everything is written back by SettingSave.
Imports System.IO
Public Class frmLearnGo
    Private Const SettingLearnedFile01 = "settings\SettingLearnedFile01.aisett"

    Private Sub frmLearnGo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call SettingLoad()

        ' Case 0 also selects the first option, so a stored 0 shows option 1. TryParse leaves 0
        ' when a stored value is not a number.
        Select Case GintOptLearnType
            Case 0, 1
                RadioButton1.Checked = True
            Case 2
                RadioButton2.Checked = True
            Case 3
                RadioButton3.Checked = True
        End Select

        Me.CenterToParent()

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' フォルダ選択ダイアログを表示
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.Cancel Then
            ' ユーザーがフォルダを選択した場合、その情報をlblDirectoryPathに表示
            If Directory.Exists(FolderBrowserDialog1.SelectedPath) Then
                lblDirectoryPath.Text = FolderBrowserDialog1.SelectedPath
            End If
        End If

    End Sub

    Private Sub frmLearnGo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        GintOptLearns = Convert.ToInt16(NumOptLearns.Value)
        ' In VB a True Boolean converts to -1, so with RadioButton2 checked the sum is 0 + -2 + 0
        ' = -2, and negating it gives 2. With no button checked the result is 0.
        GintOptLearnType = -(RadioButton1.Checked * 1 + RadioButton2.Checked * 2 + RadioButton3.Checked * 3)

        ' When the label does not name an existing folder, the previous LearnedSaveDirectory is
        ' kept and saved again.
        If Directory.Exists(lblDirectoryPath.Text) Then
            'ディレクトリが存在していれば
            AI2020.LearnedSaveDirectory = lblDirectoryPath.Text
            AI2020.LearnedSavePath = System.IO.Path.Combine(AI2020.LearnedSaveDirectory, "駒入れ結果" & gstrDataFileName)
            Call SettingSave()
        Else
            Try
                'ディレクトリが存在していない場合
                Call SettingSave()
            Catch ex As Exception
                'ダイアログは出さない
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Writes eight values under the "ideaAI2026T"/"LearnGo" section. Any failure is swallowed
    ''' without a message.
    ''' </summary>
    Private Sub SettingSave()
        Try
            SaveSetting("ideaAI2026T", "LearnGo", "SaveDir", AI2020.LearnedSaveDirectory)
            SaveSetting("ideaAI2026T", "LearnGo", "Learns", GintOptLearns.ToString)
            SaveSetting("ideaAI2026T", "LearnGo", "LStand", GintOptLearnStand.ToString)
            SaveSetting("ideaAI2026T", "LearnGo", "LType", GintOptLearnType.ToString)
            SaveSetting("ideaAI2026T", "LearnGo", "LSave", AI2020.GintLearnedSave.ToString)
            SaveSetting("ideaAI2026T", "LearnGo", "LAnNokori", Define2.GintLearnAnNOKORI.ToString)
            SaveSetting("ideaAI2026T", "LearnGo", "MixMode", AI2020.GInt_Mixmode.ToString)
            SaveSetting("ideaAI2026T", "LearnGo", "MixPercent", AI2020.GInt_MixPercent.ToString)

        Catch ex As Exception
            'ダイアログは出さない
        End Try
    End Sub
    Private Sub SettingLoad()

        Try


            ' The default folder lies under the user profile, and its last folder name ends with
            ' an ideographic space (ChrW(12288)). The label is filled only when the folder exists.
            AI2020.LearnedSaveDirectory = GetSetting("ideaAI2026T", "LearnGo", "SaveDir", Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & ("\AppData\Local\TorriRel\イデアのＡＩ時間割 2026 Pro 体験版" & ChrW(12288) & "\"))
            If Directory.Exists(AI2020.LearnedSaveDirectory) Then
                lblDirectoryPath.Text = AI2020.LearnedSaveDirectory
            End If


            ' A missing key gives the default text, and text that fails to parse sets the global
            ' to 0; the False result is ignored.
            Short.TryParse(GetSetting("ideaAI2026T", "LearnGo", "Learns", "3"), GintOptLearns)
            Short.TryParse(GetSetting("ideaAI2026T", "LearnGo", "LStand", "4"), GintOptLearnStand)
            Short.TryParse(GetSetting("ideaAI2026T", "LearnGo", "LType", "1"), GintOptLearnType)
            Short.TryParse(GetSetting("ideaAI2026T", "LearnGo", "LSave", "0"), AI2020.GintLearnedSave)

            Integer.TryParse(GetSetting("ideaAI2026T", "LearnGo", "LAnNokori", "0"), Define2.GintLearnAnNOKORI)
            Integer.TryParse(GetSetting("ideaAI2026T", "LearnGo", "MixMode", "0"), AI2020.GInt_Mixmode)
            Integer.TryParse(GetSetting("ideaAI2026T", "LearnGo", "MixPercent", "3"), AI2020.GInt_MixPercent)

            ' Assigning a Value outside the control's range throws, and the outer Catch would then
            ' skip every later step. A value left out here keeps the control's designer value,
            ' which closing copies back over the global.
            If GintOptLearns > 0 Then
                If GintOptLearns <= NumOptLearns.Maximum Then
                    NumOptLearns.Value = GintOptLearns
                End If
            End If

            ' Checking a button raises RadioButton_CheckedChanged, which turns mix mode
            ' availability on or off.
            Select Case GintOptLearnType
                Case 1
                    RadioButton1.Checked = True
                Case 2
                    RadioButton2.Checked = True
                Case 3
                    RadioButton3.Checked = True
            End Select

            If (GintOptLearnStand > 0) Then
                If GintOptLearnStand <= NumOptLearnStand.Maximum Then
                    NumOptLearnStand.Value = GintOptLearnStand
                End If
            End If

            ' Checking the box raises chkLearnedSave_CheckedChanged, which also fills an empty
            ' path label with the default folder.
            If AI2020.GintLearnedSave > 0 Then
                chkLearnedSave.Checked = True
            End If

            If Define2.GintLearnAnNOKORI > 0 Then
                chkAnalyzeNokori.Checked = True
            End If

            ' Checking the box runs CheckB_MixMode_CheckedChanged, which sets GInt_Mixmode to 1
            ' and enables the percent control.
            If AI2020.GInt_Mixmode > 0 Then
                CheckB_MixMode.Checked = True
            End If
            If AI2020.GInt_MixPercent > 0 Then
                NumUD_MixPercent.Value = AI2020.GInt_MixPercent
            Else
                ' A zero or negative stored percent becomes 0 and the control keeps its designer
                ' value.
                AI2020.GInt_MixPercent = 0

            End If

        Catch ex As Exception
            'ダイアログは出さない
        End Try


    End Sub


    ''' <summary>
    ''' Returns one shared form and builds a new one once the old one is disposed. A new form
    ''' reloads the settings in its Load event.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmLearnGo
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmLearnGo()
            End If
            Return _instance
        End Get
    End Property

    Private Shared _instance As frmLearnGo

    Private Sub chkLearnedSave_CheckedChanged(sender As Object, e As EventArgs) Handles chkLearnedSave.CheckedChanged

        ' CheckState is stored as a number: 0 unchecked, 1 checked, 2 indeterminate. Load treats
        ' any value above 0 as checked.
        GintLearnedSave = chkLearnedSave.CheckState
        If lblDirectoryPath.Text = "" Then
            lblDirectoryPath.Text = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & ("\AppData\Local\TorriRel\イデアのＡＩ時間割 2026 Pro 体験版" & ChrW(12288) & "\")
        End If
    End Sub

    Private Sub NumOptLearnStand_ValueChanged(sender As Object, e As EventArgs) Handles NumOptLearnStand.ValueChanged
        ' The Decimal value is narrowed implicitly to the global's type.
        GintOptLearnStand = NumOptLearnStand.Value
    End Sub

    Private Sub lblDirectoryPath_TextChanged(sender As Object, e As EventArgs) Handles lblDirectoryPath.TextChanged
        ToolTip1.SetToolTip(lblDirectoryPath, lblDirectoryPath.Text)
    End Sub

    Private Sub chkAnalyzeNokori_CheckStateChanged(sender As Object, e As EventArgs) Handles chkAnalyzeNokori.CheckStateChanged
        Define2.GintLearnAnNOKORI = chkAnalyzeNokori.CheckState
    End Sub

    ''' <summary>
    ''' The event fires for the button being cleared as well, so only the newly checked sender acts.
    ''' Disabling the mix box leaves GInt_Mixmode unchanged.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged


        If sender.Checked = True Then
            Select Case sender.Name
                Case "RadioButton1"
                    CheckB_MixMode.Enabled = True
                Case "RadioButton2"
                    CheckB_MixMode.Enabled = False
                Case "RadioButton3"
                    CheckB_MixMode.Enabled = False
            End Select
        End If
    End Sub

    Private Sub CheckB_MixMode_CheckedChanged(sender As Object, e As EventArgs) Handles CheckB_MixMode.CheckedChanged
        If CheckB_MixMode.Checked = True Then
            GInt_Mixmode = 1
            NumUD_MixPercent.Enabled = True
        Else
            GInt_Mixmode = 0
            NumUD_MixPercent.Enabled = False
        End If

    End Sub

    Private Sub NumUD_MixPercent_ValueChanged(sender As Object, e As EventArgs) Handles NumUD_MixPercent.ValueChanged
        ' The Decimal value is converted to an integer on assignment.
        GInt_MixPercent = NumUD_MixPercent.Value
    End Sub
End Class
