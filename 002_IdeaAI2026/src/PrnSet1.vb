Option Strict Off
Option Explicit On

''' <summary>
''' Text/CSV output settings (File menu, テキスト出力). The chosen output goes through the same
''' selection dialogs as printing, with gintFileflg = 1, so CDLinsatu writes files instead of
''' pages. The CSV options are the "CSVOUT" settings that subGetReg reads and subSetPrinterReg saves.
''' </summary>
Public Class PrnSet1
    Inherits PrnSetOut

    ' Output number (gintPrnBANGO) and its label, in the order shown.
    Private Shared ReadOnly Outputs(,) As Object = {
        {4, "先生時間割"}, {5, "クラス時間割"}, {10, "教室時間割"},
        {7, "先生一覧"}, {8, "クラス一覧"}, {11, "教室一覧"}, {12, "科目一覧"},
        {1, "先生授業設定"}, {2, "クラス授業設定"}, {3, "選択授業の授業設定"}, {6, "残り駒"},
        {32, "クラス名出力"}, {33, "教室名出力"}, {34, "科目名出力"}, {35, "先生名出力"},
        {36, "授業簡単設定(.idx)"}, {37, "時間割data.txt"}}

    Private WithEvents ChkTate As New CheckBox With {.Text = "縦向きに出力", .AutoSize = True}
    Private WithEvents ChkALL As New CheckBox With {.Text = "全体を１つの表で出力", .AutoSize = True}
    Private WithEvents CmbRyaku As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 110}
    Private WithEvents TextLetters As New REMOVEcrlfTextBox With {.Width = 40}
    Private WithEvents ChkMoji As New CheckBox With {.Text = "各欄の先頭に付ける文字", .AutoSize = True}
    Private WithEvents TextMoji As New REMOVEcrlfTextBox With {.Width = 60}
    Private WithEvents ComOut As New Button With {.Text = "出力", .Width = 90, .Height = 28}

    ''' <summary>
    ''' The File menu opens the default instance (PrnSet1.Show()); Instance hands out the same
    ''' form, so the menu and the selection dialogs share one window.
    ''' </summary>
    Public Shared ReadOnly Property Instance As PrnSet1
        Get
            Return My.Forms.PrnSet1
        End Get
    End Property

    Public Sub New()
        MyBase.New("テキスト出力設定")
        Dim grp As GroupBox = AddOutputs("出力する内容", Outputs, 2, 390)
        Dim y As Integer = grp.Bottom + 8
        CmbRyaku.Items.AddRange(New Object() {"正式名", "略称１", "略称２"})
        Dim row = Sub(c As Control(), yy As Integer)
                      Dim x As Integer = 12
                      For Each cc As Control In c
                          cc.Left = x : cc.Top = yy
                          Controls.Add(cc)
                          x += cc.Width + 8
                      Next
                  End Sub
        row({ChkTate, ChkALL}, y) : ChkALL.Left = 200
        row({New Label With {.Text = "名前", .AutoSize = True, .Width = 40}, CmbRyaku,
             New Label With {.Text = "文字数", .AutoSize = True, .Width = 50}, TextLetters}, y + 28)
        row({ChkMoji, TextMoji}, y + 56) : TextMoji.Left = 200
        row({ComOut, ComClose}, y + 90)
        Me.ClientSize = New Size(406, y + 126)
    End Sub

    Private Sub PrnSet1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subGetReg(0)
        fmdcPrnSettei1_Activated(Me, e)
    End Sub

    ''' <summary>Shows the current CSV settings and the last output chosen.</summary>
    Public Sub fmdcPrnSettei1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ChkTate.Checked = (gintCSVTateFlg = 1)
        ChkALL.Checked = (gintCSVALLFLG = 1)
        If gintCSVRYAKU >= 0 AndAlso gintCSVRYAKU <= 2 Then CmbRyaku.SelectedIndex = gintCSVRYAKU
        TextLetters.Text = CStr(gintCLetters)
        ChkMoji.Checked = (gintFileMoji > 0)
        TextMoji.Text = gstrFileMoji
        Dim found As Boolean = False
        For Each o As RadioButton In optOut
            If CInt(o.Tag) = gintCSVBANGO Then o.Checked = True : found = True
        Next
        If Not found Then optOut(0).Checked = True
    End Sub

    Protected Overrides Sub TakeSettings()
        gintCSVTateFlg = If(ChkTate.Checked, 1, 0)
        gintCSVALLFLG = If(ChkALL.Checked, 1, 0)
        If CmbRyaku.SelectedIndex >= 0 Then gintCSVRYAKU = CmbRyaku.SelectedIndex
        If IsNumeric(TextLetters.Text) AndAlso CInt(TextLetters.Text) >= 1 AndAlso CInt(TextLetters.Text) <= 99 Then gintCLetters = CInt(TextLetters.Text)
        gintFileMoji = If(ChkMoji.Checked, 1, 0)
        gstrFileMoji = TextMoji.Text
        For Each o As RadioButton In optOut
            If o.Checked Then gintCSVBANGO = CInt(o.Tag)
        Next
        SaveSetting("ideaAI2026T", "CSVOUT" & gstrCSVReg, "CSVBANGO", CStr(gintCSVBANGO))
        subSetPrinterReg()
    End Sub

    Private Sub ComOut_Click(sender As Object, e As EventArgs) Handles ComOut.Click
        TakeSettings()
        Call OutputFile(gintCSVBANGO)
    End Sub

    ''' <summary>
    ''' Writes output number intBango: the selection dialog of that kind first where there is one,
    ''' then CDLinsatu's file branch.
    ''' </summary>
    Public Sub OutputFile(ByVal intBango As Integer)
        StartOutput(intBango, 1, "出力", "テキスト出力")
    End Sub

    Private Sub PrnSet1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        gintFileflg = 0
        GBolPrinter = False
    End Sub
End Class
