Option Strict Off
Option Explicit On

''' <summary>
''' 選択・合同・展開・ＴＴ授業の一覧（タイル表示）。一件一枚の Picture1(i)（Tag が番号）に名前・時数・
''' 組み合わせの数と、配置済みのコマを描く。ダブルクリックで選択授業の設定を開き、右クリックで
''' mdi2020 の PopupSentakuA（挿入・切り取り・コピー・貼付・削除・開く）を出す。
''' _Command3_0 は次へ、_Command3_1 は前へ（先頭から表示し直す）、_Command3_2/_3 は拡大・縮小。
''' </summary>
Public Class frmSentakuA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tile array used from index 1 to the lesson count. Slot 0 is a hidden placeholder, so UBound
    ''' equals the number of tiles. frmSentakuA_Paint compares that bound with gintSJyugyo to decide
    ''' whether to rebuild the tiles.
    ''' </summary>
    Public Picture1() As PictureBox
    Friend WithEvents PanelPBAR As New Panel
    Public WithEvents _Command3_0 As New Button
    Public WithEvents _Command3_1 As New Button
    Public WithEvents _Command3_2 As New Button
    Public WithEvents _Command3_3 As New Button
    ''' <summary>
    ''' Tile size in pixels. Command3_Click changes it in steps of 30×22, growing while the width is
    ''' under 400 and shrinking while it is over 90. Starting from 150, the width can therefore run
    ''' from 90 up to 420.
    ''' </summary>
    Private tileW As Integer = 150
    Private tileH As Integer = 110

    Private Shared _instance As frmSentakuA
    Public Shared ReadOnly Property Instance As frmSentakuA
        Get
            ' A new form is created once the previous one is disposed, so Instance always hands
            ' back a window that can be shown.
            If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmSentakuA
            Return _instance
        End Get
    End Property

    Public Sub New()
        MdiParent = mdi2020.Instance
        Me.Name = "frmSentakuA"
        Me.Text = "選択・合同・展開・ＴＴ授業一覧"
        Me.ClientSize = New Size(640, 420)
        Dim caps() As String = {"次へ", "先頭へ", "拡大", "縮小"}
        Dim btns() As Button = {_Command3_0, _Command3_1, _Command3_2, _Command3_3}
        ' Each button's Tag holds its index 0–3. All four buttons share Command3_Click, which
        ' reads the Tag to pick the action.
        For i As Integer = 0 To 3
            btns(i).Text = caps(i) : btns(i).Tag = i
            btns(i).SetBounds(4 + i * 64, 4, 60, 24)
            AddHandler btns(i).Click, AddressOf Command3_Click
        Next
        PanelPBAR.SetBounds(0, 32, 640, 388)
        PanelPBAR.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        PanelPBAR.AutoScroll = True
        Me.Controls.AddRange(New Control() {_Command3_0, _Command3_1, _Command3_2, _Command3_3, PanelPBAR})
        ' Only the placeholder slot exists at first. The first paint therefore sees a bound of 0
        ' and builds tiles whenever gintSJyugyo is above 0.
        ReDim Picture1(0)
        Picture1(0) = New PictureBox With {.Visible = False, .Tag = 0}
    End Sub

    Private Sub frmSentakuA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frmSentakuA_Paint(Me)
    End Sub
    Private Sub frmSentakuA_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Layout runs only while the form is shown and not minimized, because the column count is
        ' taken from the panel's current width.
        If Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized Then frmSentakuA_Paint(Me)
    End Sub

    ''' <summary>タイルを件数に合わせ、並べて描く。</summary>
    Public Sub frmSentakuA_Paint(ByVal eventSender As Object)
        ' A negative count is treated as zero, which leaves the layout loop empty.
        Dim n As Integer = Math.Max(0, gintSJyugyo)
        ' CntMake.PrePictureBox is called with the panel, the array and the new count only when
        ' the count has changed. Otherwise the existing tiles are reused and only moved and
        ' redrawn.
        If UBound(Picture1) <> n Then CntMake.PrePictureBox(PanelPBAR, Picture1, n)
        ' The column count comes from the panel width. For example, a width of 640 gives
        ' (640−8)\156 = 4 columns, and a very narrow panel still gets 1.
        Dim cols As Integer = Math.Max(1, (PanelPBAR.ClientSize.Width - 8) \ (tileW + 6))
        ' The current tile is brought back into 1..n. When there are no tiles it simply becomes 1.
        If popupDEF1.gcurPoint < 1 OrElse popupDEF1.gcurPoint > n Then popupDEF1.gcurPoint = 1
        For i As Integer = 1 To n
            Dim p As PictureBox = Picture1(i)
            p.Tag = i
            p.BorderStyle = BorderStyle.Fixed3D
            ' With 4 columns, tile 6 sits at column (5 Mod 4) = 1 and row 5\4 = 1, which is x =
            ' 4+156 and y = 4+116. AutoScrollPosition is negative once the panel is scrolled, so
            ' adding it keeps the tiles in place within the scrolled content.
            p.SetBounds(4 + ((i - 1) Mod cols) * (tileW + 6) + PanelPBAR.AutoScrollPosition.X,
                        4 + ((i - 1) \ cols) * (tileH + 6) + PanelPBAR.AutoScrollPosition.Y, tileW, tileH)
            ' Each handler is removed before it is added, so repeated paints leave every tile with
            ' exactly one handler of each kind.
            RemoveHandler p.DoubleClick, AddressOf Picture1_DoubleClick
            AddHandler p.DoubleClick, AddressOf Picture1_DoubleClick
            RemoveHandler p.MouseUp, AddressOf Picture1_MouseUp
            AddHandler p.MouseUp, AddressOf Picture1_MouseUp
            p.Visible = True
            Picture1_Paint(p)
        Next
        ' Scrolls the current tile into view. This is how the "next" and "to start" buttons move
        ' the view.
        If n >= 1 AndAlso popupDEF1.gcurPoint <= n Then PanelPBAR.ScrollControlIntoView(Picture1(popupDEF1.gcurPoint))
    End Sub

    ''' <summary>一枚のタイル：名前、時数と組み合わせの数、配置済みのコマ（曜日×時限の小さな表）。</summary>
    Public Sub Picture1_Paint(ByVal eventSender As Object)
        Dim p As PictureBox = eventSender
        Dim i As Integer = CInt(Val(p.Tag))
        ' Tags outside 1..gintSJyugyo are skipped, as are tiles with no area, such as the hidden
        ' placeholder.
        If i < 1 OrElse i > gintSJyugyo OrElse p.Width <= 0 OrElse p.Height <= 0 Then Exit Sub
        Call ClsP(p)
        Dim g As Graphics = Graphics.FromImage(p.Image)
        ' Sentaku(i).lngColor is read as an OLE color only when gintSColorFlg is set and the value
        ' is nonzero. In every other case the name is drawn in black.
        Dim c As Color = If(gintSColorFlg <> 0 AndAlso Sentaku(i).lngColor <> 0, ColorTranslator.FromOle(Sentaku(i).lngColor), Color.Black)
        Using b As New SolidBrush(c), f As New Font(p.Font.FontFamily, 9.0F)
            g.DrawString(Trim(Sentaku(i).strName), f, b, 2, 2)
            ' The second line shows numMAX (hours) and intCRLTMAX (rows).
            g.DrawString(CStr(Sentaku(i).numMAX) & "時間　" & CStr(Sentaku(i).intCRLTMAX) & "行", f, Brushes.DimGray, 2, 18)
        End Using
        If gintDay > 0 AndAlso gintHour > 0 Then
            ' The grid uses everything below the top 36 pixels. For example, a client width of 144
            ' with 5 days gives columns (144−4)/5 = 28 pixels wide.
            Dim cw As Single = (p.ClientSize.Width - 4) / gintDay
            Dim ch As Single = (p.ClientSize.Height - 38) / gintHour
            For d As Integer = 1 To gintDay
                For h As Integer = 1 To gintHour
                    Dim r As New RectangleF(2 + cw * (d - 1), 36 + ch * (h - 1), cw, ch)
                    g.DrawRectangle(Pens.LightGray, r.X, r.Y, r.Width, r.Height)
                Next
            Next
            ' For each hour k, intDnum(k) and intHnum(k) give its day and period. Values outside
            ' the grid, such as 0, are not drawn. Filled cells are inset by 1 pixel so the grid
            ' lines stay visible.
            For k As Integer = 1 To Sentaku(i).numMAX
                Dim d As Integer = Sentaku(i).intDnum(k), h As Integer = Sentaku(i).intHnum(k)
                If d >= 1 AndAlso d <= gintDay AndAlso h >= 1 AndAlso h <= gintHour Then
                    g.FillRectangle(Brushes.SteelBlue, 3 + cw * (d - 1), 37 + ch * (h - 1), cw - 2, ch - 2)
                End If
            Next
        End If
        g.Dispose()
        p.Refresh()
    End Sub

    Private Sub Picture1_DoubleClick(sender As Object, e As EventArgs)
        Dim i As Integer = CInt(Val(sender.Tag))
        If i < 1 OrElse i > gintSJyugyo Then Exit Sub
        ' popSAINDEX is set before the settings form opens. ComboS is then moved to the same
        ' index.
        popupDEF1.popSAINDEX = i
        frmSJyugyo.Instance.Show()
        frmSJyugyo.Instance.BringToFront()
        frmSJyugyo.Instance.ComboS.SelectedIndex = i
    End Sub

    Private Sub Picture1_MouseUp(sender As Object, e As MouseEventArgs)
        Dim i As Integer = CInt(Val(sender.Tag))
        ' Only the right button opens the menu. Unlike the double-click handler, this one checks
        ' only the lower bound of the index.
        If e.Button <> MouseButtons.Right OrElse i < 1 Then Exit Sub
        popupDEF1.popSAINDEX = i
        ' The popup index and the current tile both point at the clicked tile, so the next repaint
        ' keeps it in view.
        popupDEF1.gcurPoint = i
        mdi2020.Instance.PopupSentakuA.Show(sender, e.X, e.Y)
    End Sub

    ''' <summary>0 次のタイルへ、1 先頭へ、2 拡大、3 縮小。</summary>
    Public Sub Command3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Select Case CInt(Val(eventSender.Tag))
            Case 0
                ' "Next" advances by one screenful. For example, 4 columns and 3 rows add 12 to
                ' the current tile, and going past the last tile wraps back to tile 1.
                Dim cols As Integer = Math.Max(1, (PanelPBAR.ClientSize.Width - 8) \ (tileW + 6))
                Dim rows As Integer = Math.Max(1, PanelPBAR.ClientSize.Height \ (tileH + 6))
                popupDEF1.gcurPoint += cols * rows
                If popupDEF1.gcurPoint > gintSJyugyo Then popupDEF1.gcurPoint = 1
            Case 1
                popupDEF1.gcurPoint = 1
            Case 2
                If tileW < 400 Then tileW += 30 : tileH += 22
            Case 3
                If tileW > 90 Then tileW -= 30 : tileH -= 22
        End Select
        ' Every button ends with a full relayout, so the zoom and scroll changes take effect at
        ' once.
        frmSentakuA_Paint(Me)
    End Sub
End Class
