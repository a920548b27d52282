''' <summary>
''' Provides one settings window for per-list, per-column display options, shared through Instance.
''' On load it takes the starting column and list from whichever matching list form is open.
''' SetControlsDblC then fills the radios and eight check boxes from two-dimensional GINT_DBLC_*
''' arrays, indexed first by list and then by column. Each check box change writes its new state
''' into its array slot and into the registry with SaveSetting, while the radio handlers change the
''' shared indices and refill the controls. The indices are Shared, so they outlive the window;
''' closing sets the column index to -1 and asks an open frmOption to redesign itself.
''' </summary>
Public Class FrmOptionDblC

    Private Shared _instance As FrmOptionDblC
    ''' <summary>
    ''' Because _instance is Shared, every form that reads Instance gets the same window object
    ''' while it is open.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As FrmOptionDblC
        Get
            ' A closed form is disposed, so a new instance is created on the next access.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New FrmOptionDblC()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the column choice survives the window being closed and reopened; this class sets
    ''' it from 0 to 3, where 3 is offered only with list 3, and FormClosing sets it to -1.
    ''' </summary>
    Public Shared IntIndexOfOpt1 As Integer   '左からの列インデックス
    ''' <summary>
    ''' Used with the column index as the first subscript of every GINT_DBLC_* array read or written
    ''' here; this class sets it to 1, 2 or 3.
    ''' </summary>
    Public Shared IntIchiIndex As Integer     '上からの一覧種類インデックス

    Private Sub FrmOptionDblC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Not System.Windows.Forms.Application.OpenForms Is Nothing Then
                ' Every open form is scanned without stopping, so if several of these forms are
                ' open, the last match in OpenForms order sets the indices.
                For Each F As Object In System.Windows.Forms.Application.OpenForms
                    ' F is typed Object, so F.Name is resolved by late binding at run time.
                    Select Case F.Name
                        Case "frmTenall2"
                            ' frmTenall2 maps to list 1 and frmTenav2 to list 2, with the column
                            ' copied from the form's iOption; a value above 3 later matches no
                            ' column radio in SetControlsDblC.
                            IntIndexOfOpt1 = frmTenall2.Instance.iOption
                            IntIchiIndex = 1
                        Case "frmTenav2"
                            IntIndexOfOpt1 = frmTenav2.Instance.iOption
                            IntIchiIndex = 2
                        Case "frmTenav3"
                            ' frmTenav3 always opens on column 1 of list 1, whatever its own
                            ' state.
                            IntIndexOfOpt1 = 1
                            IntIchiIndex = 1
                    End Select
                Next
            End If
        Catch ex As Exception
        End Try
        ' Runs even if the scan threw, using whatever the shared indices still hold from an
        ' earlier opening.
        SetControlsDblC()
    End Sub

    Private Sub SetControlsDblC()
        Try
            ' A value of -1 is what FormClosing leaves behind, so it is clamped to 0 here. Without
            ' this, the array reads below would fail with an out-of-range index.
            If IntIndexOfOpt1 <= -1 Then IntIndexOfOpt1 = 0
            ' Checking a radio here raises RadioB_Opt1_CheckedChanged, which stores the same index
            ' and calls this method again; the inner call finds the radio already checked, which
            ' raises no event, so the nesting stops there.
            Select Case IntIndexOfOpt1  '選択中の左からの列インデックスに応じて
                Case 0  '1
                    RadioB_Opt1T.Checked = True
                Case 1  '2
                    RadioB_Opt1C.Checked = True
                Case 2  '3
                    RadioB_Opt1R.Checked = True
                Case 3  '4
                    RadioB_Opt1LV3.Checked = True
            End Select
            ' Checking either radio raises RadioB_New_CheckedChanged, which saves DBLC_BEHAV again
            ' with the value it was just set from.
            If GINT_DBLC_BEHAVIOR = 1 Then RadioB_New.Checked = True Else RadioB_Legacy.Checked = True

            ' With fewer than 5 users the list selector is hidden and only list 1 is edited.
            If gintUsers >= 5 Then
                Panel_Ichiran.Visible = True
            Else
                Panel_Ichiran.Visible = False
                ' Forcing list 1 here also overrides a list 2 taken from frmTenav2 in the load
                ' scan.
                IntIchiIndex = 1
            End If

            ' Case Else also covers index 0 and out-of-range values and shows list 1.
            Select Case IntIchiIndex    '選択中の一覧種類に応じて
                Case 2
                    ' Checking a list radio raises RadioB_ichi_CheckedChanged, which may reset a
                    ' column index of 3 to 0 and refill the controls before this call continues
                    ' with the indices that handler left.
                    RadioB_ichi2HOJO.Checked = True
                    '（選択中の一覧種類に応じて動的に変更）
                    RadioB_Opt1LV3.Visible = False
                    RadioB_Opt1C.Text = "クラス一覧"
                    RadioB_Opt1R.Text = "教室一覧"
                    RadioB_Opt1T.Text = "先生一覧"
                Case 3
                    RadioB_ichi3KANREN.Checked = True
                    '（選択中の一覧種類に応じて動的に変更）
                    RadioB_Opt1LV3.Visible = True
                    RadioB_Opt1C.Text = "クラス"
                    RadioB_Opt1R.Text = "教室"
                    RadioB_Opt1T.Text = "先生"
                Case Else
                    RadioB_ichi1AI.Checked = True
                    '（選択中の一覧種類に応じて動的に変更）
                    RadioB_Opt1LV3.Visible = False
                    RadioB_Opt1C.Text = "クラス一覧"
                    RadioB_Opt1R.Text = "教室一覧"
                    RadioB_Opt1T.Text = "先生一覧"
            End Select

            '以下、選択中の一覧表示種類、選択中の列インデックスに応じてデータを流し込む処理
            CheckBJYU_C.CheckState = GINT_DBLC_BJYU_C(IntIchiIndex, IntIndexOfOpt1)
            CheckBJYU_R.CheckState = GINT_DBLC_BJYU_R(IntIchiIndex, IntIndexOfOpt1)
            CheckBJYU_L.CheckState = GINT_DBLC_BJYU_L(IntIchiIndex, IntIndexOfOpt1)
            CheckBJYU_T.CheckState = GINT_DBLC_BJYU_T(IntIchiIndex, IntIndexOfOpt1)
            CheckBSEN_C.CheckState = GINT_DBLC_BSEN_C(IntIchiIndex, IntIndexOfOpt1)
            CheckBSEN_R.CheckState = GINT_DBLC_BSEN_R(IntIchiIndex, IntIndexOfOpt1)
            CheckBSEN_L.CheckState = GINT_DBLC_BSEN_L(IntIchiIndex, IntIndexOfOpt1)
            CheckBSEN_T.CheckState = GINT_DBLC_BSEN_T(IntIchiIndex, IntIndexOfOpt1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckBSEN_C_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBSEN_C.CheckedChanged
        ' sender is Object, so CheckState is read by late binding; the slot for the current list
        ' and column is updated before it is saved.
        GINT_DBLC_BSEN_C(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        ' The key holds both indices. For example, list 2 and column 1 give "DBLC_SENC2_1". The
        ' stored value is the CheckState number: 0 unchecked, 1 checked, 2 indeterminate.
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_SENC" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BSEN_C(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    Private Sub CheckBSEN_R_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBSEN_R.CheckedChanged
        GINT_DBLC_BSEN_R(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_SENR" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BSEN_R(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    Private Sub CheckBSEN_L_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBSEN_L.CheckedChanged
        GINT_DBLC_BSEN_L(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_SENL" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BSEN_L(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    Private Sub CheckBSEN_T_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBSEN_T.CheckedChanged
        GINT_DBLC_BSEN_T(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_SENT" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BSEN_T(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    ''' <summary>
    ''' The four JYU handlers follow the SEN pattern, with keys made of DBLC_JYU plus C, R, L or T,
    ''' then list and column, such as "DBLC_JYUT3_2".
    ''' </summary>
    Private Sub CheckBJYU_C_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBJYU_C.CheckedChanged
        GINT_DBLC_BJYU_C(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_JYUC" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BJYU_C(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    Private Sub CheckBJYU_R_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBJYU_R.CheckedChanged
        GINT_DBLC_BJYU_R(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_JYUR" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BJYU_R(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    Private Sub CheckBJYU_L_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBJYU_L.CheckedChanged
        GINT_DBLC_BJYU_L(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_JYUL" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BJYU_L(IntIchiIndex, IntIndexOfOpt1))
    End Sub
    Private Sub CheckBJYU_T_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBJYU_T.CheckedChanged
        GINT_DBLC_BJYU_T(IntIchiIndex, IntIndexOfOpt1) = sender.CheckState
        SaveSetting("ideaAI2026T", "OPTVIEW", ("DBLC_JYUT" & IntIchiIndex & "_" & IntIndexOfOpt1.ToString), GINT_DBLC_BJYU_T(IntIchiIndex, IntIndexOfOpt1))
    End Sub

    '「旧バージョンの動作で表示する」「以下の設定で表示する」をチェックした際の処理
    Private Sub RadioB_New_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_New.CheckedChanged, RadioB_Legacy.CheckedChanged
        ' The shared handler also fires for the radio being unchecked. Only the newly checked one
        ' writes DBLC_BEHAV.
        If sender.Checked = True Then
            ' New stores 1 and Legacy stores 0, the same values SetControlsDblC reads to choose
            ' which radio to check.
            If sender Is RadioB_New Then GINT_DBLC_BEHAVIOR = 1 Else GINT_DBLC_BEHAVIOR = 0
            SaveSetting("ideaAI2026T", "OPTVIEW", "DBLC_BEHAV", GINT_DBLC_BEHAVIOR)
        End If
    End Sub

    '左からの列の選択ラジオボタン（RadioB_Opt1x）をクリックした際の処理
    Private Sub RadioB_Opt1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_Opt1T.CheckedChanged, RadioB_Opt1C.CheckedChanged, RadioB_Opt1R.CheckedChanged, RadioB_Opt1LV3.CheckedChanged
        ' The radio being unchecked also raises this event. The guard keeps the refresh to one per
        ' click.
        If sender.Checked = True Then
            ' Matching is by control name, so renaming a radio in the designer stops it from
            ' changing the column.
            Select Case sender.Name
                Case "RadioB_Opt1T" '左から1列目
                    IntIndexOfOpt1 = 0
                Case "RadioB_Opt1C" '左から2列目
                    IntIndexOfOpt1 = 1
                Case "RadioB_Opt1R" '左から3列目
                    IntIndexOfOpt1 = 2
                Case "RadioB_Opt1LV3"   '左から4列目
                    IntIndexOfOpt1 = 3
            End Select
            Try
                ' Refills the radios and check boxes for the new column with the current list.
                SetControlsDblC()
            Catch ex As Exception
            End Try
        End If
    End Sub

    '（画面が閉じられる場合）
    Private Sub FrmOptionDblC_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Because the field is Shared, this -1 remains after closing until the next Load or radio
        ' click replaces it.
        IntIndexOfOpt1 = -1     'この設定画面が表示されていないことを表すフラグ
        Try
            If Not System.Windows.Forms.Application.OpenForms Is Nothing Then
                For Each F As Object In System.Windows.Forms.Application.OpenForms
                    ' Only the first open frmOption is redesigned.
                    If F.Name = "frmOption" Then
                        ' Redesign runs after the -1 flag is set, so any check of IntIndexOfOpt1
                        ' made during it reads -1.
                        frmOption.Instance.Redesign()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        ' Close raises FormClosing, which sets the flag and triggers the redesign.
        Close()
    End Sub

    Private Sub RadioB_ichi_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_ichi1AI.CheckedChanged, RadioB_ichi2HOJO.CheckedChanged, RadioB_ichi3KANREN.CheckedChanged
        ' The event fires both for the radio losing the check and for the one gaining it; only the
        ' one gaining it acts.
        If sender.Checked = True Then
            Select Case sender.Name
                Case "RadioB_ichi1AI"
                    RadioB_Opt1LV3.Visible = False
                    IntIchiIndex = 1
                    ' Column index 3 exists only for list 3, the only list where RadioB_Opt1LV3 is
                    ' shown. Other lists fall back to column 0.
                    If IntIndexOfOpt1 > 2 Then IntIndexOfOpt1 = 0
                Case "RadioB_ichi2HOJO"
                    RadioB_Opt1LV3.Visible = False
                    IntIchiIndex = 2
                    If IntIndexOfOpt1 > 2 Then IntIndexOfOpt1 = 0
                Case "RadioB_ichi3KANREN"
                    ' Example: on list 3 with column 3, choosing list 2 sets the column to 0, and
                    ' choosing list 3 again leaves it at 0.
                    RadioB_Opt1LV3.Visible = True
                    IntIchiIndex = 3
            End Select
            Try
                ' For a reset column, the refill checks RadioB_Opt1T, which raises
                ' RadioB_Opt1_CheckedChanged and refills once more.
                SetControlsDblC()
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
