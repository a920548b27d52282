Option Strict Off
Option Explicit On

''' <summary>
''' 帯スライドの設定。帯の大きさ（日数・時限数）、次の帯番号、固定するコマ（1～6：曜日・時限・名称）、
''' 一日まとめる日（1～6：曜日・名称）を ketugou.gintObi* / gstrObi* に入れ、MainAndSub が読む
''' "OBI" の値として保存する。frmObisasikae（帯スライドの実行）がこれを使う。
''' </summary>
Public Class frmObiOption
    Inherits frmOptionDialogBase

    Friend WithEvents numStart As New System.Windows.Forms.NumericUpDown()
    Friend WithEvents numDay As New System.Windows.Forms.NumericUpDown()
    Friend WithEvents numHour As New System.Windows.Forms.NumericUpDown()
    ''' <summary>
    ''' Each array has indices 0 to 6; only 1 to 6 are created and used.
    ''' </summary>
    Friend numFD(6) As System.Windows.Forms.NumericUpDown
    Friend numFH(6) As System.Windows.Forms.NumericUpDown
    Friend txtFL(6) As System.Windows.Forms.TextBox
    Friend numGD(6) As System.Windows.Forms.NumericUpDown
    Friend txtGL(6) As System.Windows.Forms.TextBox

    Private Function NewLabel(ByVal s As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As System.Windows.Forms.Label
        Dim l As New System.Windows.Forms.Label()
        l.Text = s
        ' The label is placed 3 pixels below y so its text lines up with the 24-pixel input beside
        ' it, and it is added to the form here.
        l.SetBounds(x, y + 3, w, 20)
        Controls.Add(l)
        Return l
    End Function

    Private Function NewNum(ByVal x As Integer, ByVal y As Integer, ByVal maxv As Integer) As System.Windows.Forms.NumericUpDown
        Dim n As New System.Windows.Forms.NumericUpDown()
        ' Every input starts with a range from 0 to maxv; numStart's minimum is raised to 1
        ' afterwards.
        n.Minimum = 0
        n.Maximum = maxv
        n.SetBounds(x, y, 56, 24)
        Controls.Add(n)
        Return n
    End Function

    Public Sub New()
        SuspendLayout()
        NewLabel("帯の日数", 12, 10, 70)
        ' Limits: up to 14 days, up to 16 periods, and next band 1 to 999. The fixed-cell inputs
        ' use the same 14 and 16.
        numDay = NewNum(84, 10, 14)
        NewLabel("帯の時限数", 150, 10, 80)
        numHour = NewNum(232, 10, 16)
        NewLabel("次の帯番号", 300, 10, 80)
        numStart = NewNum(382, 10, 999)
        numStart.Minimum = 1

        Dim y As Integer = 48
        NewLabel("固定するコマ（曜日・時限・名称）", 12, y, 300)
        ' Rows are 28 pixels apart. The fixed-cell block ends at y 216, the day block at 420, and
        ' the height passed on is 460.
        For i As Integer = 1 To 6
            y += 28
            NewLabel(CStr(i), 12, y, 20)
            numFD(i) = NewNum(36, y, 14)
            numFH(i) = NewNum(98, y, 16)
            txtFL(i) = New System.Windows.Forms.TextBox()
            txtFL(i).SetBounds(160, y, 180, 24)
            Controls.Add(txtFL(i))
        Next
        y += 36
        NewLabel("一日まとめる日（曜日・名称）", 12, y, 300)
        For i As Integer = 1 To 6
            y += 28
            NewLabel(CStr(i), 12, y, 20)
            numGD(i) = NewNum(36, y, 14)
            txtGL(i) = New System.Windows.Forms.TextBox()
            txtGL(i).SetBounds(160, y, 180, 24)
            Controls.Add(txtGL(i))
        Next
        y += 40
        FinishLayout("帯スライドの設定", 450, y)
        ResumeLayout(False)
    End Sub

    Private Shared Function NumVal(ByVal n As System.Windows.Forms.NumericUpDown, ByVal v As Integer) As Decimal
        ' Assigning a Value outside Minimum to Maximum throws, so stored values are clamped first.
        ' A stored start of 0 shows as 1, and 20 days shows as 14.
        Return Math.Max(n.Minimum, Math.Min(n.Maximum, CDec(v)))
    End Function

    Private Sub frmObiOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        numStart.Value = NumVal(numStart, gintObiStart)
        numDay.Value = NumVal(numDay, gintObiDay)
        numHour.Value = NumVal(numHour, gintObiHour)
        For i As Integer = 1 To 6
            numFD(i).Value = NumVal(numFD(i), gintObiFD(i))
            numFH(i).Value = NumVal(numFH(i), gintObiFH(i))
            txtFL(i).Text = gstrObiFL(i)
            numGD(i).Value = NumVal(numGD(i), gintObiGD(i))
            txtGL(i).Text = gstrObiGL(i)
        Next
    End Sub

    ''' <summary>
    ''' 設定を ketugou に入れて保存する（MainAndSub が読む "OBI" のキー）
    ''' </summary>
    Friend Overrides Sub sSaveOption()
        gintObiStart = CShort(numStart.Value)
        gintObiDay = CShort(numDay.Value)
        gintObiHour = CShort(numHour.Value)
        ' "Start" is also rewritten by frmObisasikae after a slide is applied, so the next slide
        ' continues from where the last one stopped.
        SaveSetting("ideaAI2026T", "OBI", "Start", CStr(gintObiStart))
        SaveSetting("ideaAI2026T", "OBI", "Day", CStr(gintObiDay))
        SaveSetting("ideaAI2026T", "OBI", "Hour", CStr(gintObiHour))
        For i As Integer = 1 To 6
            ' The inputs' maximum of 999 keeps every value within Short range.
            gintObiFD(i) = CShort(numFD(i).Value)
            gintObiFH(i) = CShort(numFH(i).Value)
            gstrObiFL(i) = txtFL(i).Text
            gintObiGD(i) = CShort(numGD(i).Value)
            gstrObiGL(i) = txtGL(i).Text
            ' The key names differ from the field names: the fixed-cell name is stored as "FJ"
            ' plus the slot and the day name as "GJ" plus the slot. Six slots of each are saved,
            ' while frmObisasikae's Load reads day slots 1 and 2 only.
            SaveSetting("ideaAI2026T", "OBI", "FD" & i, CStr(gintObiFD(i)))
            SaveSetting("ideaAI2026T", "OBI", "FH" & i, CStr(gintObiFH(i)))
            SaveSetting("ideaAI2026T", "OBI", "FJ" & i, gstrObiFL(i))
            SaveSetting("ideaAI2026T", "OBI", "GD" & i, CStr(gintObiGD(i)))
            SaveSetting("ideaAI2026T", "OBI", "GJ" & i, gstrObiGL(i))
        Next
    End Sub
End Class
