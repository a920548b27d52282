Option Strict Off
Option Explicit On

''' <summary>
''' クラスの詳細。名称・略称・学年と、曜日×時限のクラス禁制（90 が禁制、解除で基本設定 gintKihon に戻る）。
''' 表のコマをクリックで禁制を切り替え、[複写]・[貼付]・[全禁制]・[全解除] でまとめて変える。
''' 授業の入っているコマには科目名を書く。クラスの番号は lblClass に持つ（開くときは gintCNO）。
''' </summary>
Public Class frmClassS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hidden label that holds the class number as text. LoadClass, frmClassS_Paint, navigation and
    ''' Form_DblClick all read the number from it.
    ''' </summary>
    Public WithEvents lblClass As New Label
    ''' <summary>
    ''' Holds the boxes for strName, strName1 and strName2. Each box's Tag is its index 0..2, which
    ''' txtName_Leave uses to pick the field.
    ''' </summary>
    Friend txtName(2) As REMOVEcrlfTextBox
    Friend WithEvents Combo2 As New ComboBox
    Friend WithEvents Picture1 As New PictureBox
    Friend Command3(3) As Button
    Friend WithEvents Command4 As New Button
    Friend WithEvents Command5 As New Button
    Friend WithEvents Command6 As New Button
    Friend WithEvents Command1 As New Button
    ''' <summary>
    ''' Class number copied from lblClass by LoadClass and frmClassS_Paint. Every handler checks
    ''' that it lies in 1..gintClass before it indexes Class_Renamed.
    ''' </summary>
    Private cNO As Integer
    ''' <summary>
    ''' False only while LoadClass fills the controls, so the Leave, combo and Resize handlers do
    ''' not treat that filling as a user edit.
    ''' </summary>
    Private sFin As Boolean

    Public Sub New()
        MdiParent = mdi2020.Instance
        Me.Name = "frmClassS"
        Me.ClientSize = New Size(560, 420)
        lblClass.Visible = False
        Dim caps() As String = {"名称", "略称１", "略称２"}
        For i As Integer = 0 To 2
            Dim lb As New Label With {.Text = caps(i)}
            lb.SetBounds(8, 10 + i * 28, 50, 22)
            txtName(i) = New REMOVEcrlfTextBox
            txtName(i).SetBounds(60, 8 + i * 28, 170, 24)
            txtName(i).Tag = i
            AddHandler txtName(i).Leave, AddressOf txtName_Leave
            Me.Controls.Add(lb) : Me.Controls.Add(txtName(i))
        Next
        Dim lg As New Label With {.Text = "学年"}
        lg.SetBounds(240, 10, 40, 22)
        Combo2.SetBounds(282, 8, 90, 24) : Combo2.DropDownStyle = ComboBoxStyle.DropDownList
        Dim capsC() As String = {"複写", "貼付", "全禁制", "全解除"}
        For i As Integer = 0 To 3
            Command3(i) = New Button With {.Text = capsC(i), .Tag = i}
            ' Two columns by two rows: i Mod 2 picks the column and i \ 2 the row, so 複写 and 貼付
            ' sit above 全禁制 and 全解除.
            Command3(i).SetBounds(240 + (i Mod 2) * 78, 38 + (i \ 2) * 28, 74, 26)
            AddHandler Command3(i).Click, AddressOf Command3_Click
        Next
        Command5.SetBounds(400, 8, 70, 26) : Command5.Text = "前へ"
        Command4.SetBounds(476, 8, 70, 26) : Command4.Text = "次へ"
        Command6.SetBounds(400, 38, 146, 26) : Command6.Text = "カラー設定"
        Command1.SetBounds(400, 66, 146, 26) : Command1.Text = "閉じる"
        Picture1.SetBounds(8, 100, 544, 312)
        Picture1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Picture1.BorderStyle = BorderStyle.Fixed3D
        Picture1.BackColor = Color.White
        Me.Controls.AddRange(New Control() {lblClass, lg, Combo2, Command5, Command4, Command6, Command1, Picture1})
        Me.Controls.AddRange(Command3)
    End Sub

    Private Sub frmClassS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A number put into lblClass before Load is kept. gintCNO is used only when the label is
        ' empty or zero.
        If Val(lblClass.Text) = 0 Then lblClass.Text = CStr(gintCNO)
        LoadClass()
    End Sub

    ''' <summary>lblClass の番号のクラスを画面に入れる。</summary>
    Private Sub LoadClass()
        sFin = False
        cNO = CInt(Val(lblClass.Text))
        ' For a number outside 1..gintClass the controls keep their old contents. sFin is still
        ' set true, so each handler's own range check of cNO is what blocks edits.
        If cNO < 1 OrElse cNO > gintClass Then sFin = True : Exit Sub
        Me.Text = "クラスの詳細（" & Trim(Class_Renamed(cNO).strName) & "）"
        txtName(0).Text = Trim(Class_Renamed(cNO).strName)
        txtName(1).Text = Trim(Class_Renamed(cNO).strName1)
        txtName(2).Text = Trim(Class_Renamed(cNO).strName2)
        ' The names are drawn in the class colour only while class colours are enabled. Otherwise
        ' they are black, and the colour button is disabled.
        Dim c As Color = If(gintCColorFlg > 0, ColorTranslator.FromOle(Class_Renamed(cNO).lngColor), Color.Black)
        For i As Integer = 0 To 2 : txtName(i).ForeColor = c : Next
        Command6.Enabled = (gintCColorFlg > 0)
        Call sComb2Set(Combo2, Class_Renamed(cNO).strZoku1)
        ' The controls are now filled, so from here on changes in the boxes and the combo count as
        ' user edits.
        sFin = True
        frmClassS_Paint(Me)
    End Sub

    ''' <summary>禁制の表を描く。</summary>
    Public Sub frmClassS_Paint(ByVal eventSender As Object)
        ' Reads the number again, so the grid can be drawn for whatever lblClass holds, even when
        ' this is called from outside the form.
        cNO = CInt(Val(lblClass.Text))
        If cNO < 1 OrElse cNO > gintClass OrElse gintDay <= 0 OrElse gintHour <= 0 Then Exit Sub
        If Picture1.Width <= 0 OrElse Picture1.Height <= 0 Then Exit Sub
        Call ClsP(Picture1)
        ' Drawing goes into Picture1.Image, so an image must be present after ClsP.
        Dim g As Graphics = Graphics.FromImage(Picture1.Image)
        ' Margins of 28 px on the left for hour names and 20 px on top for day names, with the
        ' rest split evenly. Example: a 540x308 client area, 5 days and 6 hours give cells 102.4
        ' wide and 48 high, and a font of min(10, 48/3) = 10.
        Dim hx As Single = 28, hy As Single = 20
        Dim cw As Single = (Picture1.ClientSize.Width - hx) / gintDay
        Dim ch As Single = (Picture1.ClientSize.Height - hy) / gintHour
        Dim f As New Font(Picture1.Font.FontFamily, Math.Max(6.0F, Math.Min(10.0F, ch / 3)))
        For d As Integer = 1 To gintDay
            g.DrawString(Trim(gstrDay(d)), f, Brushes.Black, hx + cw * (d - 1) + 2, 2)
        Next
        For h As Integer = 1 To gintHour
            g.DrawString(Trim(gstrHour(h)), f, Brushes.Black, 2, hy + ch * (h - 1) + 2)
            For d As Integer = 1 To gintDay
                Dim r As New RectangleF(hx + cw * (d - 1), hy + ch * (h - 1), cw, ch)
                Dim v As Integer = Class_Renamed(cNO).iOPT.iNM(d, h)
                Dim b As Brush = Brushes.White
                ' Cells with 90 or 91 in the class's own table are pink. Otherwise a cell is gray
                ' where the basic setting gintKihon is 0, and white elsewhere.
                If v = 90 OrElse v = 91 Then
                    b = Brushes.MistyRose
                ElseIf gintKihon.iNM(d, h) = 0 Then
                    b = Brushes.LightGray
                End If
                g.FillRectangle(b, r)
                g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height)
                ' Any exception while looking up the lesson leaves the cell without a name and
                ' does not stop the grid.
                Try
                    With InClass2020(cNO).DDHH(d)(h)
                        If .IntNumZero > 0 Then
                            Dim s As String
                            ' intHOPT above 29 marks a selection-lesson entry, whose name comes
                            ' from Sentaku. Otherwise the lesson of the lesson's first combination
                            ' is shown. Only the first entry of IntNKJH_AR is named.
                            If .IntNKJH_AR(1).intHOPT > 29 Then
                                s = Trim(Sentaku(.IntNKJH_AR(1).intNum).strName)
                            Else
                                s = Trim(Lesson(JUGYO(.IntNKJH_AR(1).intNum).CRLT(0).intL).strName)
                            End If
                            g.DrawString(s, f, Brushes.Black, r)
                        End If
                    End With
                Catch ex As Exception
                End Try
            Next
        Next
        f.Dispose()
        g.Dispose()
        ' Refresh shows the image that was drawn off-screen.
        Picture1.Refresh()
    End Sub

    Private Sub Picture1_MouseUp(sender As Object, e As MouseEventArgs) Handles Picture1.MouseUp
        If e.Button <> MouseButtons.Left OrElse cNO < 1 OrElse cNO > gintClass Then Exit Sub
        Dim hx As Single = 28, hy As Single = 20
        Dim cw As Single = (Picture1.ClientSize.Width - hx) / gintDay
        Dim ch As Single = (Picture1.ClientSize.Height - hy) / gintHour
        ' Reverses the paint layout, and Int rounds down. Example: with 102.4-wide cells, e.X =
        ' 250 gives 222/102.4 = 2.17, so d = 3. Clicks in the header margins are rejected on the
        ' next line.
        Dim d As Integer = CInt(Int((e.X - hx) / cw)) + 1
        Dim h As Integer = CInt(Int((e.Y - hy) / ch)) + 1
        If e.X < hx OrElse e.Y < hy OrElse d < 1 OrElse d > gintDay OrElse h < 1 OrElse h > gintHour Then Exit Sub
        ' Each edit in this form adds 1 to TesuCNT and ItteCount and calls sItteC with the class
        ' number before it changes any data.
        TesuCNT += 1
        ItteCount += 1
        Call sItteC(cNO)
        ' 90・91 は基本設定に戻し、ほかは禁制にする。
        Select Case Class_Renamed(cNO).iOPT.iNM(d, h)
            Case 90, 91
                ' Lifting a ban restores the basic setting's value for that slot, not a fixed
                ' value.
                Class_Renamed(cNO).iOPT.iNM(d, h) = gintKihon.iNM(d, h)
            Case Else
                Class_Renamed(cNO).iOPT.iNM(d, h) = 90
        End Select
        ' Marks the data as changed and calls sfrmPaintALL, as every edit in this form does.
        gintUpdateFlg = 1
        Call sfrmPaintALL()
    End Sub

    Private Sub frmClassS_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Cell sizes depend on the client size, so the grid is redrawn on resize. This is skipped
        ' while loading and while minimized.
        If sFin AndAlso Me.WindowState <> FormWindowState.Minimized Then frmClassS_Paint(Me)
    End Sub

    Private Sub Command3_Click(sender As Object, e As EventArgs)
        If cNO < 1 OrElse cNO > gintClass Then Exit Sub
        ' The class's timetable entry is passed only when InClass2020 has a slot for cNO, and
        ' Nothing otherwise. The button's Tag 0..3 selects the action. Only a True result marks
        ' the data as changed.
        Dim inC As Define2.TblIN2020 = Nothing
        If InClass2020 IsNot Nothing AndAlso cNO <= UBound(InClass2020) Then inC = InClass2020(cNO)
        If KinseiEdit.KinseiCommand(CInt(Val(sender.Tag)), Class_Renamed(cNO).iOPT, inC,
                                    Sub()
                                        TesuCNT += 1
                                        ItteCount += 1
                                        Call sItteC(cNO)
                                    End Sub) Then
            gintUpdateFlg = 1
            Call sfrmPaintALL()
        End If
    End Sub

    ''' <summary>名称・略称の確定。空の名称は元に戻す。</summary>
    Private Sub txtName_Leave(sender As Object, e As EventArgs)
        If Not sFin OrElse cNO < 1 OrElse cNO > gintClass Then Exit Sub
        Dim i As Integer = CInt(sender.Tag)
        Dim s As String = Trim(txtName(i).Text)
        ' Choose counts from 1, so index 0..2 maps to strName, strName1 and strName2. An unchanged
        ' value is not recorded.
        Dim cur As String = Trim(Choose(i + 1, Class_Renamed(cNO).strName, Class_Renamed(cNO).strName1, Class_Renamed(cNO).strName2))
        If s = cur Then Exit Sub
        ' An empty 名称 is refused by putting the old text back. Empty abbreviations are accepted.
        If i = 0 AndAlso s = "" Then txtName(0).Text = cur : Exit Sub
        TesuCNT += 1
        ItteCount += 1
        Call sItteC(cNO)
        Select Case i
            Case 0 : Class_Renamed(cNO).strName = s
            Case 1 : Class_Renamed(cNO).strName1 = s
            Case 2 : Class_Renamed(cNO).strName2 = s
        End Select
        gintUpdateFlg = 1
        Me.Text = "クラスの詳細（" & Trim(Class_Renamed(cNO).strName) & "）"
        Call sfrmPaintALL()
    End Sub

    Private Sub Combo2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combo2.SelectedIndexChanged
        ' sFin stops the selection that sComb2Set makes during loading from being recorded as an
        ' edit.
        If Not sFin OrElse Combo2.Enabled = False OrElse cNO < 1 OrElse cNO > gintClass OrElse Combo2.SelectedIndex < 0 Then Exit Sub
        If Trim(Class_Renamed(cNO).strZoku1) = Combo2.Text Then Exit Sub
        TesuCNT += 1
        ItteCount += 1
        Call sItteC(cNO)
        Class_Renamed(cNO).strZoku1 = Combo2.Text
        gintUpdateFlg = 1
        Call sfrmPaintALL()
    End Sub

    Private Sub Command6_Click(sender As Object, e As EventArgs) Handles Command6.Click
        If cNO < 1 OrElse cNO > gintClass Then Exit Sub
        Dim lngC As Integer = Class_Renamed(cNO).lngColor
        Call comColorSetl(lngC)
        ' If the value is unchanged after comColorSetl, nothing is recorded.
        If lngC = Class_Renamed(cNO).lngColor Then Exit Sub
        TesuCNT += 1
        ItteCount += 1
        Call sItteC(cNO)
        Class_Renamed(cNO).lngColor = lngC
        gintUpdateFlg = 1
        For i As Integer = 0 To 2 : txtName(i).ForeColor = ColorTranslator.FromOle(lngC) : Next
        Call sfrmPaintALL()
    End Sub

    Private Sub Command4_Click(sender As Object, e As EventArgs) Handles Command4.Click
        If gintClass <= 0 Then Exit Sub
        ' Clearing ActiveControl moves focus off a name box, so its Leave handler saves the edit
        ' to the current class before cNO changes.
        Me.ActiveControl = Nothing
        ' Wraps around: with 12 classes, class 12 moves to 1.
        lblClass.Text = CStr(If(cNO >= gintClass, 1, cNO + 1))
        LoadClass()
    End Sub
    Private Sub Command5_Click(sender As Object, e As EventArgs) Handles Command5.Click
        If gintClass <= 0 Then Exit Sub
        Me.ActiveControl = Nothing
        ' From class 1, or any number at or below 1, moves to the last class.
        lblClass.Text = CStr(If(cNO <= 1, gintClass, cNO - 1))
        LoadClass()
    End Sub
    Private Sub Command1_Click(sender As Object, e As EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    ''' <summary>クラスが削除などでなくなったウインドウを閉じる。</summary>
    Public Sub Form_DblClick()
        Dim n As Integer = CInt(Val(lblClass.Text))
        ' Closes when the number in the label no longer names an existing class.
        If n = 0 Or n > gintClass Then Me.Close()
    End Sub
    Private Sub frmClassS_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Form_DblClick()
    End Sub

    ''' <summary>frmShows から、番号で選んだ入力欄へフォーカスを移す。</summary>
    Public Sub FocusControl(ByVal focuscnt As Integer)
        Me.Focus()
        ' Codes 1 to 3 pick the name boxes and 6 picks the grade combo. Any other code only
        ' focuses the form.
        Select Case focuscnt
            Case 1 : txtName(0).Focus()
            Case 2 : txtName(1).Focus()
            Case 3 : txtName(2).Focus()
            Case 6 : Combo2.Focus()
        End Select
        ' Handles waiting messages so the focus change takes effect before returning.
        Call System.Windows.Forms.Application.DoEvents()
    End Sub
End Class

''' <summary>試験時間割のクラスの詳細。クラスの詳細と同じ表（試験のある時間を禁制で外す）。</summary>
Public Class frmClassT
    Inherits frmClassS
    Public Sub New()
        MyBase.New()
        ' Same controls and behaviour as frmClassS; only Name differs.
        Me.Name = "frmClassT"
    End Sub
    ''' <summary>
    ''' Paint entry under the frmClassT name. It forwards to the inherited frmClassS_Paint.
    ''' </summary>
    Public Sub frmClassT_Paint(ByVal eventSender As Object)
        frmClassS_Paint(eventSender)
    End Sub
End Class
