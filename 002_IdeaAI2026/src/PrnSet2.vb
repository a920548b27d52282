Option Strict Off
Option Explicit On

''' <summary>
''' HTML output settings (File menu, HTML出力): class, teacher or room timetables as
''' ClassJikan.html, TeachJikan.html and RoomJikan.html. The targets are chosen in PrnFrm2, PrnFrm1
''' and PrnFrm5 with the button caption "HTMLへ"; CDLinsatu then writes the page (gintPrnBANGO 15,
''' 14 or 20) and shows this form again.
''' </summary>
Public Class PrnSet2
    Inherits PrnSetOut

    ''' <summary>
    ''' Created lazily by Instance and created again after the form is disposed, so each fresh
    ''' window runs Load and re-reads the saved HTML settings.
    ''' </summary>
    Private Shared _instance As PrnSet2
    Private WithEvents ChkFrame As New CheckBox With {.Text = "フレーム付きで出力", .AutoSize = True}
    Private WithEvents CmbSize As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 60}
    Private WithEvents TextHome As New REMOVEcrlfTextBox With {.Width = 200}
    Private WithEvents ComOut As New Button With {.Text = "HTML出力", .Width = 90, .Height = 28}

    Public Shared ReadOnly Property Instance As PrnSet2
        Get
            ' Closing this MDI child disposes it, so the IsDisposed check hands out a new form
            ' instead of one that would raise ObjectDisposedException when shown.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New PrnSet2
            Return _instance
        End Get
    End Property

    Public Sub New()
        MyBase.New("HTML出力設定")
        AddOutputs("出力する時間割", {{15, "クラス時間割 (ClassJikan.html)"}, {14, "先生時間割 (TeachJikan.html)"}, {20, "教室時間割 (RoomJikan.html)"}}, 1, 330)
        ' The first button (class timetable) is checked on every new instance, because the last
        ' HTML target chosen is not restored.
        optOut(0).Checked = True
        CmbSize.Items.AddRange(New Object() {"-2", "-1", "+0", "+1", "+2", "+3"})
        Controls.Add(ChkFrame) : ChkFrame.SetBounds(12, 116, 200, 22)
        Controls.Add(New Label With {.Text = "文字の大きさ", .AutoSize = True, .Left = 12, .Top = 146})
        Controls.Add(CmbSize) : CmbSize.Left = 110 : CmbSize.Top = 142
        Controls.Add(New Label With {.Text = "戻る先", .AutoSize = True, .Left = 12, .Top = 176})
        Controls.Add(TextHome) : TextHome.Left = 110 : TextHome.Top = 172
        Controls.Add(ComOut) : ComOut.Left = 12 : ComOut.Top = 206
        Controls.Add(ComClose) : ComClose.Left = 110 : ComClose.Top = 206
        Me.ClientSize = New Size(346, 244)
    End Sub

    Private Sub PrnSet2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subGetReg(0)
        ChkFrame.Checked = (gintFRAME <> 0)
        ' A stored size that is not one of the six entries, such as an empty registry value, falls
        ' back to "+0", so the combo always ends Load with an item selected.
        If CmbSize.Items.Contains(gstrHTMLSize) Then CmbSize.SelectedItem = gstrHTMLSize Else CmbSize.SelectedItem = "+0"
        TextHome.Text = gstrHTMLHome
    End Sub

    Protected Overrides Sub TakeSettings()
        gintFRAME = If(ChkFrame.Checked, 1, 0)
        ' If nothing is selected, the previous gstrHTMLSize is kept and saved unchanged.
        If CmbSize.SelectedItem IsNot Nothing Then gstrHTMLSize = CStr(CmbSize.SelectedItem)
        gstrHTMLHome = Trim(TextHome.Text)
        ' The keys go under the fixed section "HTML", not a per-profile section like the CSV keys
        ' that append gstrCSVReg, so every profile shares one HTML setup.
        SaveSetting("ideaAI2026T", "HTML", "FRAME", CStr(gintFRAME))
        SaveSetting("ideaAI2026T", "HTML", "Size", gstrHTMLSize)
        SaveSetting("ideaAI2026T", "HTML", "home", gstrHTMLHome)
    End Sub

    Private Sub ComOut_Click(sender As Object, e As EventArgs) Handles ComOut.Click
        TakeSettings()
        ' The buttons share one group, so at most one is checked and at most one output starts;
        ' StartOutput hides this form and opens the target dialog modally.
        For Each o As RadioButton In optOut
            If o.Checked Then OutputHtml(CInt(o.Tag))
        Next
    End Sub

    ''' <summary>Opens the target dialog of HTML output intBango (15 class, 14 teacher, 20 room).</summary>
    Public Sub OutputHtml(ByVal intBango As Integer)
        ' fileflg 0 keeps CDLinsatu off its file branch, and "HTMLへ" becomes the caption of the
        ' target dialog's button.
        StartOutput(intBango, 0, "HTMLへ", "HTML出力")
    End Sub

    Private Sub PrnSet2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the print switch that StartOutput set, so later drawing is not treated as
        ' printing after this window closes.
        GBolPrinter = False
    End Sub
End Class
