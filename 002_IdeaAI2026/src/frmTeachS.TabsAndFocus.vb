' Declares the form's controls (command buttons, a set of option buttons, check boxes,
' REMOVEcrlfTextBox fields, a tab control with three pages and the grdNokori grid) and two helpers
' that act on them. FocusControl moves input focus to one entry field chosen by a number from 1 to
' 8, after first calling AllLeave and focusing the form itself. sSaveRegS writes the widths of
' grdNokori's columns 1 to 7 to the per-user settings store, each multiplied by 15 and stored as a
' string.
Partial Public Class frmTeachS
    Inherits System.Windows.Forms.Form

    Public WithEvents Command10 As System.Windows.Forms.Button
    ''' <summary>
    ''' Controls with a trailing _n suffix, like these and the _Option2_n radio buttons, are
    ''' separate fields; nothing in this file groups them into an array, so each is addressed by its
    ''' own name.
    ''' </summary>
    Public WithEvents _Command9_1 As System.Windows.Forms.Button
    Public WithEvents _Command9_0 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents _Option2_6 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_5 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_2 As System.Windows.Forms.RadioButton
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Option2_4 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' sSaveRegS reads this grid's columns by index 1 to 7, so it needs at least eight columns or
    ''' those lookups throw.
    ''' </summary>
    Public WithEvents grdNokori As DBDataGridView
    Public WithEvents Panel1 As System.Windows.Forms.Panel

    Public WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel


    Public WithEvents Panel4 As System.Windows.Forms.Panel

    Public WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel


    Public WithEvents Panel5 As System.Windows.Forms.Panel

    Public WithEvents Panel3 As System.Windows.Forms.Panel

    Public WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn

    Public WithEvents TabControl1 As System.Windows.Forms.TabControl

    Public WithEvents TabKihon As System.Windows.Forms.TabPage

    Public WithEvents TabKobetsu As System.Windows.Forms.TabPage

    Public WithEvents TabNokori As System.Windows.Forms.TabPage
    Public WithEvents CheckGOZEN As System.Windows.Forms.CheckBox
    Public WithEvents Check1JKin As System.Windows.Forms.CheckBox
    Public WithEvents CheckCLREN As System.Windows.Forms.CheckBox
    Public WithEvents CheckRENBRK As System.Windows.Forms.CheckBox
    Public WithEvents CheckREN As System.Windows.Forms.CheckBox
    Public WithEvents TextRen As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CheckGakunen As System.Windows.Forms.CheckBox
    Public WithEvents CheckSchoolRen As System.Windows.Forms.CheckBox
    Public WithEvents CheckSchoolPerDay As System.Windows.Forms.CheckBox
    Public WithEvents CheckJIKAN_Kousoku As System.Windows.Forms.CheckBox
    Public WithEvents TextDAY_Kousoku As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents CheckJIKAN_KousokuHiruyasumi As System.Windows.Forms.CheckBox
    Public WithEvents CheckJIKAN_PM As System.Windows.Forms.CheckBox
    Public WithEvents TextDAY_PM As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents CheckJIKAN_AM As System.Windows.Forms.CheckBox
    Public WithEvents TextDAY_AM As IdeaAI2026.REMOVEcrlfTextBox
    Public WithEvents Label4 As System.Windows.Forms.Label

    ''' <summary>
    ''' focuscnt picks the target: 1 to 3 go to _txtName_0 through _txtName_2, 4 to _Text1_3, 5 and
    ''' 6 to the two combo boxes, 7 to _Text1_2 and 8 to _Text1_0; any other value, including 0,
    ''' matches no case.
    ''' </summary>
    Public Sub FocusControl(ByVal focuscnt As Integer)

        ' AllLeave runs before any focus change, and the form then takes focus itself, so an
        ' unmatched focuscnt ends with focus on the form rather than on the previous control.
        Call AllLeave()
        Me.Focus()
        Select Case focuscnt
            Case 1
                '科目
                _txtName_0.Focus()
            Case 2
                '比重
                _txtName_1.Focus()
            Case 3
                '授業
                _txtName_2.Focus()
            Case 4
                '単位 
                _Text1_3.Focus()
            Case 5
                Combo1.Focus()
            Case 6
                Combo2.Focus()

            Case 7
                '連続
                _Text1_2.Focus()
            Case 8
                '学年
                _Text1_0.Focus()


        End Select
        ' Pumps the message queue so the pending focus change is processed before the caller
        ' continues.
        Call System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Only columns 1 through 7 are saved; column 0's width is never written. Key names COLW01 to
    ''' COLW07 follow the column index, all under application ideaAI2026T and section TSSIZE, each
    ''' overwriting any earlier value.
    ''' </summary>
    Private Sub sSaveRegS()
        '15を掛ける理由
        '　初期レベルはrem left of top 中の幅がtwipsという単位で表示されます。
        '　Pixel値に変換するには次のように計算すればよいです。
        '　pixel = twips / 15　(小数点以下切り捨て)(商が４の倍数の時４倍にする)
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW01", CStr(grdNokori.Columns(1).Width * 15))
        ' Example: a column 100 pixels wide is stored as the string "1500"; code that reads it
        ' back must divide by 15 to get pixels again.
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW02", CStr(grdNokori.Columns(2).Width * 15))
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW03", CStr(grdNokori.Columns(3).Width * 15))
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW04", CStr(grdNokori.Columns(4).Width * 15))
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW05", CStr(grdNokori.Columns(5).Width * 15))
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW06", CStr(grdNokori.Columns(6).Width * 15))
        SaveSetting("ideaAI2026T", "TSSIZE", "COLW07", CStr(grdNokori.Columns(7).Width * 15))

    End Sub

End Class
