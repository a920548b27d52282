' Builds the timetable grid as a bitmap, which the user can size, preview, scroll and save as a
' BMP file. Load works out a pixel-area cap from the process bitness and free memory, builds the
' room and period-slot tables, and restores the BMPPublish settings. Only after that does it set
' sFin, so the change handlers start resizing and redrawing. The option and combo handlers set
' XMAX (period columns from sNarabiSET) and YMAX (rows of teachers, classes or rooms), re-run the
' size validators, and then call RedrawPic1, which passes each grid cell to Disp1 to draw into
' Publishimage. PanelPic_Paint copies the visible part of that bitmap onto the panel, the wheel
' handlers move the scroll position, and closing the form writes the settings back.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32

''' <summary>
''' One form instance, reached through Instance. All the handlers below share its fields, so the
''' order in which events fire decides which values a later handler sees.
''' </summary>
Public Class PrnPICS
    ''' <summary>
    ''' Used in PrnPICS_Shown to post RedrawPic1 back to the UI thread with BeginInvoke.
    ''' </summary>
    Private Delegate Sub DBeginInvoke()

#Region "定数等"
    ''' <summary>
    ''' Filled by sNarabiSET. Entry j (1 to XMAX) holds the day of the j-th output column and
    ''' WKintNarabiH holds its period. Entry 0 is left unused.
    ''' </summary>
    Private WKintNarabiD() As Integer
    Private WKintNarabiH() As Integer
    Public Xend As Integer      'Ｘの終端
    Public Xstart As Integer    'Ｘの始点
    Public Xon As Integer       '印刷するか？
    Public Yend As Integer      'Ｙの終端
    Public Ystart As Integer    'Ｙの始点
    Public Yon As Integer       '印刷するか？
    ''' <summary>
    ''' Xdiff and Ydiff are the pixel width and height of one grid cell. Pic1 is sized as (XMAX + 1)
    ''' * Xdiff by (YMAX + 1) * Ydiff.
    ''' </summary>
    Public iXdiff As Single     'Ｘの差
    Public Xdiff As Single      'Ｘの差
    Public jYdiff As Single     'Ｙの差
    Public Ydiff As Single      'Ｙの差
    Public aida As Single       '駒間
    Private StrY As Single      'stringのＹの数
    Private MThread As Threading.Thread
    ''' <summary>
    ''' Sum of the CheckState values of the four item checkboxes, so it runs from 0 to 4. It sets
    ''' the divisor of the font size in RedrawPic1.
    ''' </summary>
    Public iLcnt As Integer       '駒切中の何行かをあらわす数字
    ''' <summary>
    ''' Mirrors chkAntiAliasing (0 or 1) only so it can be saved as AntiA. RedrawPic1 reads the
    ''' checkbox itself.
    ''' </summary>
    Private wkintAntiAlias As Integer '画像におけるアンチエイリアス
    Private wkintRedYellow As Integer '枠組（黄色、赤）

    ''' <summary>
    ''' Row source: 0 uses gintTeach, 1 uses gintClass and 2 uses gintRoom as YMAX. It is parsed
    ''' from the Tag of the checked _Option1_ button and saved as PublishKind.
    ''' </summary>
    Private indexofOption1 As Integer = 0
    ''' <summary>
    ''' While True, RedrawPic1 returns at once. The _Option1_ handler uses this so the combo and
    ''' size handlers it triggers do not each redraw, and it redraws once at the end.
    ''' </summary>
    Private forbidRedraw As Boolean = False '4000系でtrueになる　一文字変更するたびに描画されてつらいため

    'フォーム上の変数
    Dim wkxmax As Integer
    Dim wkymax As Integer
    ''' <summary>
    ''' Column count. Once the form has loaded and per-cell sizing (Option5_1) is on, the setter
    ''' keeps Pic1 width at (XMAX + 1) * Xdiff, e.g. 30 columns at Xdiff 30 gives 930 px.
    ''' </summary>
    Private Property XMAX As Integer
        Get
            Return wkxmax
        End Get
        Set(value As Integer)
            wkxmax = value
            If XMAX > 0 AndAlso Xdiff > 0 Then
                If sFin AndAlso Option5_1.Checked Then
                    Pic1.Width = (XMAX + 1) * Xdiff
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Row count. Under the same conditions as XMAX it keeps Pic1 height at (YMAX + 1) * Ydiff,
    ''' e.g. 40 rows at Ydiff 30 gives 1230 px. Note that the guard tests XMAX and Xdiff.
    ''' </summary>
    Private Property YMAX As Integer
        Get
            Return wkymax
        End Get
        Set(value As Integer)
            wkymax = value
            If XMAX > 0 AndAlso Xdiff > 0 Then
                If sFin AndAlso Option5_1.Checked Then
                    Pic1.Height = (YMAX + 1) * Ydiff
                End If
            End If
        End Set
    End Property


    Dim iTT As Integer
    Dim iRR As Integer
    Dim iCC As Integer
    Dim iLL As Integer  '絵描き中の文字数を表す
    Dim iSJ As Integer
    Dim SCCount As Integer
    Dim iJJ As Integer
    Dim iSS As Integer
    Dim SCflg As Integer
    Private BSFG As Boolean
    Private Property BSFLG() As Boolean
        Get
            Return BSFG
        End Get
        Set(ByVal Value As Boolean)
            BSFG = Value
        End Set
    End Property
    Dim IntDateOfGstrDay As Integer = 0
    Public Nstart As Integer    '何日目の表示を始めるかを表す（一週間単位のページ）
    Public Hiritu As Integer
    Public iNokoriDisp As Integer  '前画面では縮小表示中か？
    Public NewLargeChange As Integer  'PanelPicの横スクロールバーの横幅の更新値

    Dim Pic1DGI As Cursor = Cursors.Default
    Dim Pic1MSI As Cursor = Cursors.Default
    Public Pic3DGI As Cursor = Cursors.Default

    ''' <summary>
    ''' Nine counters, reset to zero in Load.
    ''' </summary>
    Dim iCTN(8) As Integer

    Dim iYOKOFLG As Integer
    ''' <summary>
    ''' False until Load has restored every control. Handlers test it so that the events raised
    ''' while Load fills the controls do not resize or redraw.
    ''' </summary>
    Dim sFin As Boolean = False    'フォームロードが終わっているか？
    Dim iSizeSEL As Integer      'テキスト変更を禁止する場合にtrue
    Dim sAA As String

    Public Timer1Thr As Threading.Thread
    Private curOptLesx As Integer '今クリックしている先生の表示サイズX値
    Private curOptLesy As Integer 'Yバージョン
    Private curOptLesxM As Integer '今クリックしている先生の表示サイズX値
    Private curOptLesyM As Integer 'Yバージョン
    Private curOptLesxMS As Integer '今クリックしている先生の表示サイズX値
    Private curOptLesyMS As Integer 'Yバージョン
    Private IntDRAGMOVE As Int16 = 0    '0:処理なし 1:移動中 2:サイズ変更中
    Dim Painted As Boolean = True
    Public TimerP As Boolean     'フォームPIC3の描画待ちフラグ
    Dim curOptLesxN As Integer
    Dim curNokMX As Single
    Dim curNokMY As Single

    'Pic1の縦横の最大値の定数
    Private Const LimitOfWidth As Integer = 60000
    Private Const LimitOfHeight As Integer = 60000
    ''' <summary>
    ''' The pixel-size text boxes accept only values strictly below this value, which is the largest
    ''' Int16.
    ''' </summary>
    Dim MaxWidHei As Integer = 32767
    'Bitmapサイズ縦横掛け算の数
    Private Const maxsizeofXY64 As Long = 536657200
    Private Const maxsizeofXYx86 As Long = 268328600
    ''' <summary>
    ''' The cap in force. ExamineXY checks against it, and the size handlers use it to compute
    ''' corrected values.
    ''' </summary>
    Dim maxsizeofXYCurrent As Long
    Dim maxPicsizeXY As Long
    ''' <summary>
    ''' Resolution applied to the bitmap when chkDPI is checked. It stays 0 until a DPI text parses
    ''' as valid.
    ''' </summary>
    Dim DPIXY As Single
    ''' <summary>
    ''' 0 means a fixed total pixel size (Option5_0, txtPicVert/txtPicHoriz). 1 means a per-cell
    ''' size (Option5_1, txtYDiff/txtXDiff).
    ''' </summary>
    Dim publishType As Int16
    ''' <summary>
    ''' Owned by the form. It is replaced on each redraw and disposed on close, and it is the source
    ''' for both saving and painting.
    ''' </summary>
    Private Publishimage As Bitmap
    ''' <summary>
    ''' 1-based first and last day whose active periods become columns. Both are set by the day
    ''' combos.
    ''' </summary>
    Dim wkDayoutMax As Integer
    Dim wkDayoutMin As Integer
    Dim wkRowsOutMax As Integer
    Dim wkRowsOutMin As Integer
    ''' <summary>
    ''' 0 when ChkBlue is unchecked and 2 when it is checked. It is saved as Blue and read back with
    ''' a &gt; 0 test.
    ''' </summary>
    Dim wkBlue As Integer


#End Region
    Private Shared _instance As PrnPICS

    Public BolAccept As Boolean = False

    Dim AnnNo As Integer
    Dim AnnNo2 As Integer

    ''' <summary>
    ''' Font size derived from Ydiff and iLcnt in RedrawPic1 and XYDiffReSize.
    ''' </summary>
    Dim P1FS As Single = 0.1
    ''' <summary>
    ''' Built in Load. For entry n, row 0 holds n, row 1 the room index and row 2 the sub-index
    ''' within that room. vRoomNo(0, 0) holds the total entry count.
    ''' </summary>
    Dim vRoomNo(,) As Integer

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' Makes the form an MDI child of mdi2020.Instance and shows that parent, so creating the
        ' form through Instance also brings up the parent window.
        Me.MdiParent = mdi2020.Instance
        mdi2020.Instance.Show()
    End Sub

    '****************************************************************
    '   手動でシングルトン
    '
    '   Form1を表示前に使わないでね！
    '
    '****************************************************************
    Public Shared ReadOnly Property Instance() As PrnPICS
        Get
            ' A closed non-modal form is disposed, so after a close the next access builds a fresh
            ' form and Load runs again from the saved settings.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New PrnPICS()
            End If
            Return _instance
        End Get
    End Property

#Region "サイズ関係"
    ''' <summary>
    ''' Wired to both radio buttons, so one switch runs it twice (once for the button being
    ''' unchecked, once for the one being checked). Only the checked branch acts. PublishType is
    ''' saved straight away.
    ''' </summary>
    Private Sub Option5_CheckedChanged(sender As Object, e As EventArgs) Handles Option5_1.CheckedChanged, Option5_0.CheckedChanged
        If Option5_0.Checked = True Then
            Panel5_0.Enabled = True
            Panel5_1.Enabled = False
            publishType = 0
            SaveSetting("ideaAI2026T", "BMPPublish", "PublishType", 0)
            ' Re-running the text handlers with the current text re-checks it against the area cap
            ' and pushes the values onto Pic1 for the newly chosen mode.
            txtPicVert_TextChanged(txtPicVert, New EventArgs())
            txtPicHoriz_TextChanged(txtPicHoriz, New EventArgs())
        ElseIf Option5_1.Checked = True Then
            Panel5_1.Enabled = True
            Panel5_0.Enabled = False
            txtXDiff_TextChanged(txtXDiff, New EventArgs())
            txtYDiff_TextChanged(txtYDiff, New EventArgs())
            publishType = 1
            SaveSetting("ideaAI2026T", "BMPPublish", "PublishType", 1)
        End If
    End Sub

    ''' <summary>
    ''' 縦入力
    ''' </summary> 
    Private Sub txtPicVert_TextChanged(sender As Object, e As EventArgs) Handles txtPicVert.TextChanged
        ' Accepts an integer below MaxWidHei whose area with the current width fits the cap.
        ' Non-numeric or too-large text is reset to Pic1.Height, which raises this handler again
        ' with valid text.
        Dim i As Integer
        Dim s As String = txtPicVert.Text

        If Integer.TryParse(s, i) AndAlso i < MaxWidHei Then
            If Pic1.Width > 0 AndAlso ExamineXY(i, Pic1.Width) Then
                Pic1.Height = i
            Else
                If Pic1.Width > 0 Then
                    ' The replacement text is the largest height that fits, e.g. cap 268328600 and
                    ' width 20000 give Int(13416.43 - 1) = 13415. Setting the text re-enters this
                    ' handler, so Exit Sub leaves the resize to that call.
                    MessageBox.Show(mdi2020.Instance, "メモリが確保できない可能性があるサイズです。自動的に適正な値に変換します。", "イデアのＡＩ時間割 2026 Pro 体験版　")
                    txtPicVert.Text = CInt(Int(maxsizeofXYCurrent / Pic1.Width - 1))
                    Exit Sub
                End If
            End If
        Else
            txtPicVert.Text = Pic1.Height.ToString()
        End If


        ' After load, the cell size is derived from the new total size, so Xdiff and Ydiff follow
        ' Pic1.
        If sFin = True Then
            XYDiffReSize(iYOKOFLG, True)
        End If
    End Sub

    ''' <summary>
    ''' 横入力
    ''' </summary>
    Private Sub txtPicHoriz_TextChanged(sender As Object, e As EventArgs) Handles txtPicHoriz.TextChanged
        ' Same rules as txtPicVert_TextChanged, applied to width and checked against the current
        ' Pic1 height.
        Dim i As Integer
        Dim s As String = txtPicHoriz.Text

        If Integer.TryParse(s, i) AndAlso i < MaxWidHei Then
            If Pic1.Height > 0 AndAlso ExamineXY(i, Pic1.Height) Then
                Pic1.Width = i
            Else
                If Pic1.Width > 0 Then
                    MessageBox.Show(mdi2020.Instance, "メモリが確保できない可能性があるサイズです。自動的に適正な値に変換します。", "イデアのＡＩ時間割 2026 Pro 体験版　")
                    txtPicHoriz.Text = CInt(Int(maxsizeofXYCurrent / Pic1.Height - 1))
                    Exit Sub
                End If
            End If
        Else
            txtPicHoriz.Text = Pic1.Width.ToString()
        End If

        If sFin = True Then
            XYDiffReSize(iYOKOFLG, True)
        End If
    End Sub

    ''' <summary>
    ''' 縦入力
    ''' </summary>
    Private Sub txtYDiff_TextChanged(sender As Object, e As EventArgs) Handles txtYDiff.TextChanged
        ' A value below 1 and a value over the area cap both take the correction branch. That
        ' branch writes the cap divided by the total width and the row count, e.g. cap 268328600,
        ' width 31 * 30 = 930 and 41 rows give 7037.
        Dim i As Single
        Dim s As String = txtYDiff.Text

        If Single.TryParse(s, i) Then
            If i >= 1 AndAlso ExamineXY((XMAX + 1) * Xdiff, (YMAX + 1) * i) Then
                Ydiff = i
            Else
                MessageBox.Show(mdi2020.Instance, "描画できない可能性があるサイズです。自動的に適正な値に変換します。", "イデアのＡＩ時間割 2026 Pro 体験版　")

                txtYDiff.Text = Int(maxsizeofXYCurrent / ((XMAX + 1) * Xdiff) / (YMAX + 1))
            End If
        Else
            txtYDiff.Text = CInt(Ydiff)
        End If
        ' Runs on every path, so Pic1 height is reset from whatever Ydiff holds after validation.
        Pic1.Height = Ydiff * (YMAX + 1)

    End Sub

    ''' <summary>
    ''' 横入力
    ''' </summary>
    Private Sub txtXDiff_TextChanged(sender As Object, e As EventArgs) Handles txtXDiff.TextChanged
        ' Mirror of txtYDiff_TextChanged for column width. The correction is the cap divided by
        ' the total height and the column count.
        Dim i As Single
        Dim s As String = txtXDiff.Text

        If Single.TryParse(s, i) Then
            If i >= 1 AndAlso ExamineXY((XMAX + 1) * i, (YMAX + 1) * Ydiff) Then
                Xdiff = i
            Else
                MessageBox.Show(mdi2020.Instance, "描画できない可能性があるサイズです。自動的に適正な値に変換します。", "イデアのＡＩ時間割 2026 Pro 体験版　")

                txtXDiff.Text = Int(maxsizeofXYCurrent / ((YMAX + 1) * Ydiff) / (XMAX + 1))
            End If
        Else
            txtXDiff.Text = CInt(Xdiff)
        End If
        Pic1.Width = Xdiff * (XMAX + 1)
    End Sub
    ''' <summary>
    ''' Passes only when width times height is positive and no larger than maxsizeofXYCurrent, e.g.
    ''' 2400 x 2000 = 4,800,000. Both bitness branches compare against the same cap, which Load
    ''' already chose by bitness.
    ''' </summary>
    Private Function ExamineXY(wid As Double, hei As Double) As Boolean
        Dim s As Double = wid * hei
        If s <= 0 Then
            Return False
        End If
        If System.Environment.Is64BitProcess Then
            If s > maxsizeofXYCurrent Then
                Return False
            End If
        Else
            If s > maxsizeofXYCurrent Then
                Return False
            End If
        End If
        Return True

    End Function
#End Region

#Region "出力オプション"
    ''' <summary>
    ''' 記憶している変更を青枠で表示する変更時発生
    ''' </summary> 
    Private Sub ChkBlue_CheckStateChanged(sender As Object, e As EventArgs) Handles ChkBlue.CheckStateChanged
        ' CheckState Unchecked is 0 and Checked is 1, so this stores 0 or 2.
        wkBlue = ChkBlue.CheckState * 2
    End Sub

    ''' <summary>
    ''' AAを使う
    ''' </summary> 
    Private Sub chkAntiAliasing_CheckedChanged(sender As Object, e As EventArgs) Handles chkAntiAliasing.CheckedChanged
        wkintAntiAlias = chkAntiAliasing.CheckState
    End Sub

    ''' <summary>
    ''' ファイルの生成
    ''' </summary>
    Private Sub btnFileFind_Click(sender As Object, e As EventArgs) Handles btnFileFind.Click
        ' Redraws first so the saved file matches the current settings.
        RedrawPic1()
        Dim strFile As String = ""
        strFile = fstrGetPathName(11, strFile)
        ' An empty path skips saving. txtpath is updated only after a successful save, and a
        ' failure shows the full exception text.
        If strFile <> "" Then
            Try
                Publishimage.Save(strFile, ImageFormat.Bmp)
                txtpath.Text = strFile

            Catch ex As Exception
                MessageBox.Show(mdi2020.Instance, "保存中にエラーが発生しました。：" + ex.ToString, "画像の保存エラー", MessageBoxButtons.OK)
            End Try
        End If
    End Sub

    'ラジオボタン（出力項目を選択変更）
    Private Sub _Option1_0_CheckedChanged(sender As Object, e As EventArgs) Handles _Option1_0.CheckedChanged, _Option1_1.CheckedChanged, _Option1_2.CheckedChanged
        ' Runs for both the button being unchecked and the one being checked. Only the checked one
        ' with a Tag goes past the test below.
        If sFin Then
            If Option5_0.Checked = True Then
                XYDiffReSize(1, True)
            End If
        End If
        If sender.Checked = True Then
            If sender.Tag IsNot Nothing Then
                ' TryParse writes straight into indexofOption1. A non-numeric Tag sets it to 0 and
                ' skips the block.
                If Integer.TryParse(sender.Tag, indexofOption1) = True Then
                    If _Option1_0.Checked = True Then
                        _Check1_0.Text = "クラス名"
                        _Check1_3.Text = "教室名"
                    End If
                    If _Option1_1.Checked = True Then
                        _Check1_0.Text = "先生名"
                        _Check1_3.Text = "教室名"
                    End If
                    If _Option1_2.Checked = True Then
                        _Check1_0.Text = "先生名"
                        _Check1_3.Text = "クラス名"
                    End If
                    ' Everything from here to the reset below would otherwise redraw several
                    ' times. One redraw follows once the flag is cleared.
                    forbidRedraw = True
                    Call SCombSetTCR(CmbOutFrom, indexofOption1, 0)
                    Select Case indexofOption1
                        Case 0
                            YMAX = gintTeach
                        Case 1
                            YMAX = gintClass
                        Case 2
                            YMAX = gintRoom
                    End Select
                    Call SCombSetTCR(CmbOutTo, indexofOption1, YMAX - 1)
                    If Option5_0.Checked = True Then
                        txtPicVert_TextChanged(txtPicVert, New EventArgs())
                        txtPicHoriz_TextChanged(txtPicHoriz, New EventArgs())
                    ElseIf Option5_1.Checked = True Then
                        txtYDiff_TextChanged(txtYDiff, New EventArgs())
                        txtXDiff_TextChanged(txtXDiff, New EventArgs())
                    End If
                    If sFin Then
                        If Option5_0.Checked = True Then
                            XYDiffReSize(1, True)
                        End If
                    End If
                    forbidRedraw = False
                    RedrawPic1()
                End If
            End If
        End If
    End Sub

    '   チェックボックス（出力項目にチェックを入れる）
    Private Sub Check1_CheckedChanged(sender As Object, e As EventArgs) Handles _Check1_3.CheckedChanged, _Check1_2.CheckedChanged, _Check1_1.CheckedChanged, _Check1_0.CheckedChanged
        ' A box set to 0 is re-checked, which raises this event again with iLcnt 1 and then
        ' redraws. This keeps iLcnt at 1 or more, which the font-size divisor needs.
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then
            MessageBox.Show(mdi2020.Instance, "どれかひとつにチェックをつける必要があります", "表示項目の選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            sender.CheckState = CheckState.Checked
        Else
            RedrawPic1()
        End If

    End Sub
#End Region

#Region "出力方法"
    ''' <summary>
    ''' Only values of 92 or more change DPIXY. Smaller or unparsable text leaves DPIXY as it was.
    ''' </summary>
    Private Sub txtDPI_TextChanged(sender As Object, e As EventArgs) Handles txtDPI.TextChanged
        Dim sngDPI As Single
        Dim s As String = txtDPI.Text
        If Single.TryParse(s, sngDPI) Then
            If sngDPI >= 92 Then
                DPIXY = sngDPI
            Else
                sngDPI = 92
            End If
        End If

    End Sub
    ''' <summary>
    ''' One-shot: RedrawPic1 enables the timer, and the first tick clears the status text and
    ''' progress bar, then disables the timer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ToolStripStatusLabel1.Text = ""
        ToolStripProgressBar1.Value = 0
        Timer1.Enabled = False
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnRefresh_Click(sender As Object, e As EventArgs) Handles BtnRefresh.Click
        RedrawPic1()
    End Sub

    ''' <summary>
    ''' Ystart is the 1-based first row. YMAX becomes the number of rows from From to To, at least
    ''' 1, e.g. From index 2 (Ystart 3) to To index 9 gives 9 + 2 - 3 = 8.
    ''' </summary>
    Private Sub CmbOutFrom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbOutFrom.SelectedIndexChanged
        If sFin = False Then Exit Sub
        Ystart = CmbOutFrom.SelectedIndex + 1

        If CmbOutTo.SelectedIndex + 2 - Ystart > 0 Then
            YMAX = CmbOutTo.SelectedIndex + 2 - Ystart
        Else
            YMAX = 1
        End If

        ' If To is now above From, it is moved down to match. That raises CmbOutTo's handler,
        ' which resizes and redraws, so this handler does that only in the other branch.
        If CmbOutTo.SelectedIndex < CmbOutFrom.SelectedIndex Then
            CmbOutTo.SelectedIndex = CmbOutFrom.SelectedIndex
        Else
            If Option5_0.Checked = True Then
                txtPicVert_TextChanged(txtPicVert, New EventArgs())
                txtPicHoriz_TextChanged(txtPicHoriz, New EventArgs())
            ElseIf Option5_1.Checked = True Then
                txtYDiff_TextChanged(txtYDiff, New EventArgs())
                txtXDiff_TextChanged(txtXDiff, New EventArgs())
            End If
            RedrawPic1()
            PanelPic.Focus()    ' focusは→のボタンに行ってるので取り戻す
        End If
    End Sub

    ''' <summary>
    ''' Uses the Ystart set by CmbOutFrom, so the row count is To index + 2 - Ystart, with a minimum
    ''' of 1.
    ''' </summary>
    Private Sub CmbOutTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbOutTo.SelectedIndexChanged
        If sFin = False Then Exit Sub
        If CmbOutTo.SelectedIndex + 2 - Ystart > 0 Then
            YMAX = CmbOutTo.SelectedIndex + 2 - Ystart
        Else
            YMAX = 1
        End If

        ' If To is moved above From, From is pulled to the same item, and its handler then does
        ' the resize and redraw.
        If CmbOutTo.SelectedIndex < CmbOutFrom.SelectedIndex Then
            CmbOutFrom.SelectedIndex = CmbOutTo.SelectedIndex
        Else
            If Option5_0.Checked = True Then
                txtPicVert_TextChanged(txtPicVert, New EventArgs())
                txtPicHoriz_TextChanged(txtPicHoriz, New EventArgs())
            ElseIf Option5_1.Checked = True Then
                txtYDiff_TextChanged(txtYDiff, New EventArgs())
                txtXDiff_TextChanged(txtXDiff, New EventArgs())
            End If
            RedrawPic1()
            PanelPic.Focus()    ' focusは→のボタンに行ってるので取り戻す
        End If
    End Sub

    ''' <summary>
    ''' Blank text becomes 92, which also raises txtDPI_TextChanged and sets DPIXY. Unlike that
    ''' handler, this one accepts any parsed value of 1 or more.
    ''' </summary>
    Private Sub chkDPI_CheckedChanged(sender As Object, e As EventArgs) Handles chkDPI.CheckedChanged
        If txtDPI.Text = "" OrElse txtDPI.Text.Trim() = "" Then
            txtDPI.Text = 92
            Exit Sub
        End If
        Dim sngDPI As Single
        Dim s As String = txtDPI.Text
        If Single.TryParse(s, sngDPI) Then
            If sngDPI >= 1 Then
                DPIXY = sngDPI
            Else
                sngDPI = 92
            End If
        Else
            txtDPI.Text = 92
        End If


    End Sub


    ''' <summary>
    ''' Stores the 1-based first day and rebuilds the columns through sNarabiSET, which also updates
    ''' XMAX. In total-size mode XYDiffReSize then recomputes the cell width.
    ''' </summary>
    Private Sub CmbDaysFrom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDaysFrom.SelectedIndexChanged
        If sFin AndAlso CmbDaysFrom.SelectedIndex >= 0 Then
            wkDayoutMin = CmbDaysFrom.SelectedIndex + 1
            Call sNarabiSET()
            If sFin = True Then
                If Option5_0.Checked = True Then
                    XYDiffReSize(1, True)
                End If
            End If

            ' Crossing the To day moves To instead. Its handler then resizes and redraws.
            If CmbDaysFrom.SelectedIndex > CmbDaysTo.SelectedIndex Then
                CmbDaysTo.SelectedIndex = CmbDaysFrom.SelectedIndex
            Else
                If Option5_0.Checked = True Then
                    txtPicVert_TextChanged(txtPicVert, New EventArgs())
                    txtPicHoriz_TextChanged(txtPicHoriz, New EventArgs())
                ElseIf Option5_1.Checked = True Then
                    txtYDiff_TextChanged(txtYDiff, New EventArgs())
                    txtXDiff_TextChanged(txtXDiff, New EventArgs())
                End If
                RedrawPic1()
            End If

        End If
        PanelPic.Focus()    ' focusは→のボタンに行ってるので取り戻す
    End Sub
    ''' <summary>
    ''' Mirror of CmbDaysFrom_SelectedIndexChanged for the last day. If From is beyond the new last
    ''' day, From is pulled back to match.
    ''' </summary>
    Private Sub CmbDaysTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDaysTo.SelectedIndexChanged
        If sFin AndAlso CmbDaysTo.SelectedIndex >= 0 Then
            wkDayoutMax = CmbDaysTo.SelectedIndex + 1
            Call sNarabiSET()
            If sFin = True Then
                If Option5_0.Checked = True Then
                    XYDiffReSize(1, True)
                End If
            End If

            If CmbDaysFrom.SelectedIndex > CmbDaysTo.SelectedIndex Then
                CmbDaysFrom.SelectedIndex = CmbDaysTo.SelectedIndex
            Else
                If Option5_0.Checked = True Then
                    txtPicVert_TextChanged(txtPicVert, New EventArgs())
                    txtPicHoriz_TextChanged(txtPicHoriz, New EventArgs())
                ElseIf Option5_1.Checked = True Then
                    txtYDiff_TextChanged(txtYDiff, New EventArgs())
                    txtXDiff_TextChanged(txtXDiff, New EventArgs())
                End If
                RedrawPic1()
            End If
        End If
        PanelPic.Focus()    ' focusは→のボタンに行ってるので取り戻す
    End Sub


    ''' <summary>
    ''' Walks days wkDayoutMin to wkDayoutMax and periods 1 to gintHour, and keeps the slots whose
    ''' gintKihon.iNM is positive. XMAX becomes the kept count, e.g. two days with 6 and 4 active
    ''' periods give 10, and column 7 is day 2, period 1. Entries 1 to 225 are available.
    ''' </summary>
    Public Sub sNarabiSET()
        ReDim WKintNarabiD(225)
        ReDim WKintNarabiH(225)
        Dim j As Integer = 0
        Dim k As Integer

        For i As Integer = wkDayoutMin To wkDayoutMax
            For k = 1 To gintHour
                If gintKihon.iNM(i, k) > 0 Then
                    j += 1
                    WKintNarabiD(j) = i
                    WKintNarabiH(j) = k
                End If
            Next
        Next
        XMAX = j

    End Sub

#End Region

#Region "フォーム関しらのイベント"
    Private Sub PrnPICS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GC.Collect()

        ' The cap must be set before the restored text values below are assigned, because their
        ' handlers check against it through ExamineXY.
        Dim myComputerInfo As New ComputerInfo
        If System.Environment.Is64BitProcess Then
            maxsizeofXYCurrent = maxsizeofXY64
            ' Below about 2,200,000 KB free, the cap becomes 237 pixels per 1000 bytes free, e.g.
            ' 1,610,612,736 bytes gives 381,715,218. The 32-bit branch uses 1,200,000 KB and 217
            ' in the same way.
            If myComputerInfo.AvailablePhysicalMemory / 1024 < 2200000 Then
                maxsizeofXYCurrent = Convert.ToInt64(237 * myComputerInfo.AvailablePhysicalMemory / 1000)
            End If


        Else
            maxsizeofXYCurrent = maxsizeofXYx86
            If myComputerInfo.AvailablePhysicalMemory / 1024 < 1200000 Then
                maxsizeofXYCurrent = Convert.ToInt64(217 * myComputerInfo.AvailablePhysicalMemory / 1000)
            End If


        End If

        '教室名などの格納場所
        ReDim vRoomNo(2, 1)

        Dim nn As Integer = 0
        For i As Integer = 1 To gintRoom
            ' ReDim Preserve can only grow the last dimension, so the table is extended once per
            ' room. For example, rooms with intLEN 2 and 1 give entries (1,1), (1,2), (2,1) and
            ' vRoomNo(0, 0) = 3.
            ReDim Preserve vRoomNo(2, nn + Room(i).intLEN + 1)
            For k As Integer = 1 To Room(i).intLEN
                nn += 1
                vRoomNo(0, nn) = nn
                vRoomNo(1, nn) = i
                vRoomNo(2, nn) = k

                vRoomNo(0, 0) = nn 'このテーブルの最後の数字

            Next
        Next


        ' Numbers every active day/period slot 1, 2, 3... day by day across all days. gintObiMax
        ' ends as the total, e.g. three slots on day 1 and one on day 2 give day 2 the number 4.
        Array.Clear(gintobiNum, 0, gintobiNum.Length)
        Array.Clear(iCTN, 0, iCTN.Length)
        gintObiMax = 0
        '帯番号の決定
        For j As Integer = 1 To gintDay
            For i As Integer = 1 To gintHour
                If gintKihon.iNM(j, i) > 0 Then
                    gintObiMax += 1
                    gintobiNum(j, i) = gintObiMax
                End If
            Next i
        Next j

        ' The day combos start at the full range, and the range fields are set to match before
        ' sNarabiSET so that XMAX covers every day.
        Call SCombSetDays(CmbDaysFrom, gstrDay(1))
        Call SCombSetDays(CmbDaysTo, gstrDay(gintDay))
        wkDayoutMax = gintDay
        wkDayoutMin = 1
        sNarabiSET()

        ' Checking the saved radio button runs its handler here too. RedrawPic1 returns at once
        ' because sFin is still False.
        indexofOption1 = GetSetting("ideaAI2026T", "BMPPublish", "PublishKind", 0)
        Select Case indexofOption1
            Case 0
                YMAX = gintTeach
                _Option1_0.Checked = True
            Case 1
                YMAX = gintClass
                _Option1_1.Checked = True
            Case 2
                YMAX = gintRoom
                _Option1_2.Checked = True
        End Select

        Call SCombSetTCR(CmbOutFrom, indexofOption1, 0)
        Call SCombSetTCR(CmbOutTo, indexofOption1, YMAX - 1)
        publishType = GetSetting("ideaAI2026T", "BMPPublish", "PublishType", 0)

        ' Defaults are 30 px per cell and a 2400 x 2000 total. Assigning the text raises the
        ' validators, which correct values that no longer fit the cap.
        Ydiff = GetSetting("ideaAI2026T", "BMPPublish", "Ydiff", 30)
        Xdiff = GetSetting("ideaAI2026T", "BMPPublish", "Xdiff", 30)
        txtPicVert.Text = GetSetting("ideaAI2026T", "BMPPublish", "PicHei", 2000)
        txtPicHoriz.Text = GetSetting("ideaAI2026T", "BMPPublish", "PicWid", 2400)
        ' Values are stored as text and compared with > 0, so the 2 written for wkBlue reads back
        ' as checked.
        ChkBlue.Checked = CInt(GetSetting("ideaAI2026T", "BMPPublish", "Blue", 0)) > 0
        chkAntiAliasing.Checked = CInt(GetSetting("ideaAI2026T", "BMPPublish", "AntiA", wkintAntiAlias)) > 0
        chkRedYellow.Checked = CInt(GetSetting("ideaAI2026T", "BMPPublish", "RedY", wkintRedYellow)) > 0
        If GetSetting("ideaAI2026T", "BMPPublish", "DPIValue", "") <> "" Then
            txtDPI.Text = GetSetting("ideaAI2026T", "BMPPublish", "DPIValue", "")
        End If
        chkDPI.CheckState = GetSetting("ideaAI2026T", "BMPPublish", "DPIYN", 0)

        Xstart = 1      'iddは０から
        Ystart = 1      '先生の初期値

        txtYDiff.Text = CInt(Ydiff)
        txtXDiff.Text = CInt(Xdiff)

        ' From here on, handlers resize and redraw. Selecting the Option5 mode below therefore
        ' runs its handler in full.
        sFin = True

        If publishType = 0 Then
            Option5_0.Checked = True
        Else
            Option5_1.Checked = True
        End If

        ' Pic1 is sized from the cell sizes, then XYDiffReSize derives Xdiff and Ydiff back from
        ' Pic1's client area.
        Pic1.Height = Ydiff * (YMAX + 1)
        Pic1.Width = Xdiff * (XMAX + 1)


        Call XYDiffReSize(1, True)

    End Sub
    ''' <summary>
    ''' Refreshes first so the empty form paints. The worker thread only posts RedrawPic1 to the UI
    ''' thread, so the first drawing runs after Shown has returned.
    ''' </summary>
    Private Sub PrnPICS_Shown(sender As Object, e As EventArgs) Handles Me.Shown


        ''表示できるようになったら表示する
        Me.Refresh()
        Dim threadObj As New Threading.Thread(Sub()

                                                  Me.BeginInvoke(New DBeginInvoke(Sub()


                                                                                      'ここに実行したい処理を記述する
                                                                                      RedrawPic1()
                                                                                  End Sub))
                                              End Sub)
        threadObj.Start()

    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds Publishimage at Pic1's size and passes each cell to Disp1. It then decides whether
    ''' the result is shown as Pic1's background or painted by PanelPic_Paint.
    ''' </summary>
    Private Sub RedrawPic1()
        If sFin = False Then Exit Sub
        If forbidRedraw = True Then Exit Sub
        GC.Collect()
        ToolStripStatusLabel1.Text = "画像の出力中..."
        Me.Refresh()
        Me.SuspendLayout()
        ' Pic1.BackgroundImage can be the previous Publishimage, assigned below, so both are
        ' released before the new bitmap is made.
        If Pic1.BackgroundImage IsNot Nothing Then Pic1.BackgroundImage.Dispose()
        GC.Collect()
        If Publishimage IsNot Nothing Then Publishimage.Dispose()
        GC.Collect()
        Publishimage = New Bitmap(Pic1.Width, Pic1.Height)
        Dim g As Graphics = Graphics.FromImage(Publishimage)

        ' CBool(True) is -1 in VB arithmetic, so one checked item adds 0.7. iLcnt 1 gives Ydiff /
        ' 2 * 12 / 13.33, which is 13.5 at Ydiff 30. iLcnt 2 gives Ydiff / 2.6 * 0.9, about 10.4.
        P1FS = CSng(Ydiff / (0.3 * iLcnt - CBool(iLcnt = 1) * 0.7 + iLcnt) * 12 / 13.33F)
        If chkDPI.Checked Then
            If DPIXY > 0 Then
                ' With DPI output on, a new Graphics object works in pixel units and the bitmap
                ' carries DPIXY, which is stored in the saved BMP.
                P1FS = CSng(Ydiff / (0.3 * iLcnt - CBool(iLcnt = 1) * 0.7 + iLcnt) * 12 / 13.33F)
                g.Dispose()
                g = Graphics.FromImage(Publishimage)
                g.PageUnit = GraphicsUnit.Pixel
                Publishimage.SetResolution(DPIXY, DPIXY)
            End If
        End If
        If chkAntiAliasing.Checked = True Then
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        End If

        Dim wkCount As Integer = 0
        Dim wkPercent As Integer
        ' Draws (XMAX + 1) * (YMAX + 1) cells but divides by XMAX * YMAX, so the percentage is
        ' clamped. For example, XMAX 10 and YMAX 5 reach 100 at cell 50 of 66. Progress is skipped
        ' when either count is 0.
        For I As Integer = 0 To XMAX
            For Kk As Integer = 0 To YMAX
                If XMAX <> 0 AndAlso YMAX <> 0 Then
                    wkCount += 1
                    wkPercent = (wkCount * 100) / XMAX / YMAX
                    If wkPercent > 100 Then wkPercent = 100
                    ToolStripProgressBar1.Value = wkPercent
                End If
                Disp1(I, Kk, 0, g)
            Next
        Next
        g.Dispose()
        GC.Collect()
        ToolStripStatusLabel1.Text = "画像出力が完了しました。"
        Me.ResumeLayout()

        Dim bolOver As Boolean = False

        ' A bitmap narrower or shorter than the panel becomes Pic1's background. Otherwise the
        ' background is cleared and PanelPic_Paint draws the visible part.
        Dim wkwid As Integer = PanelPic.ClientRectangle.Width
        Dim wkhei As Integer = PanelPic.ClientRectangle.Height
        With Publishimage
            If Publishimage.Width < wkwid Then
                bolOver = True
            End If
            If Publishimage.Height < wkhei Then
                bolOver = True
            End If
        End With
        If bolOver = True Then
            Pic1.BackgroundImage = Publishimage
            PanelPic.Invalidate()
        Else
            Pic1.BackgroundImage = Nothing
        End If
        Timer1.Enabled = True
        PanelPic.Refresh()
    End Sub
    ''' <summary>
    ''' Raised for the same boxes as Check1_CheckedChanged. It recounts the boxes and re-checks the
    ''' sender if none are left, but does not redraw.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles _Check1_0.CheckStateChanged, _Check1_1.CheckStateChanged, _Check1_2.CheckStateChanged, _Check1_3.CheckStateChanged
        If sFin = False Then Exit Sub
        Dim Index As Integer = eventSender.Tag
        Dim Index2 As String = Trim(Index)
        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState
        If iLcnt = 0 Then
            MessageBox.Show(mdi2020.Instance, "どれかひとつにチェックをつける必要があります", "表示項目の選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
            eventSender.CheckState = CheckState.Checked
        End If

    End Sub

    ''' <summary>
    ''' Clamps YMAX to the row count for the current kind (rooms use vRoomNo(0, 0)). It then splits
    ''' Pic1's client area into XMAX + 1 by YMAX + 1 cells, e.g. 2400 / 30 = 80 and 2000 / 40 = 50.
    ''' </summary>
    Private Sub XYDiffReSize(ByRef Yoko As Integer, ByVal BSF As Boolean)


        iLcnt = _Check1_0.CheckState + _Check1_1.CheckState + _Check1_2.CheckState + _Check1_3.CheckState

        If _Option1_0.Checked Then
            ' A negative YMAX, or one above the count, is reset to the full count.
            If (YMAX > gintTeach) OrElse (YMAX < 0) Then YMAX = gintTeach
        ElseIf _Option1_1.Checked Then
            If (YMAX > gintClass) OrElse (YMAX < 0) Then YMAX = gintClass
        Else
            If (YMAX > vRoomNo(0, 0)) OrElse (YMAX < 0) Then YMAX = vRoomNo(0, 0)
        End If

        If Yoko = 1 Then
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)
        Else
            Xdiff = Pic1.ClientRectangle.Width / (XMAX + 1)

        End If

        Ydiff = Pic1.ClientRectangle.Height / (YMAX + 1)

        ' RedrawPic1 recomputes P1FS with the extra 12 / 13.33 factor before drawing.
        P1FS = Ydiff / (0.3 * iLcnt - CBool(iLcnt = 1) * 0.7 + iLcnt)


    End Sub


#Region "バッファクリア関数"

    ''' <summary>
    ''' Maps the code in place by group, e.g. 0 to 3 become 0, 10 becomes 2 and 11 to 13 become 58.
    ''' Values that are not listed are left unchanged.
    ''' </summary>
    Private Sub GnumSort(ByRef gnum As Integer)
        Select Case gnum
            Case 0, 1, 2, 3
                gnum = 0
            Case 10
                gnum = 2
            Case 11, 12, 13
                gnum = 58
            Case 20
                gnum = 6
            Case 21, 22, 23
                gnum = 62
            Case 30
                gnum = 3
            Case 31, 32, 33
                gnum = 59
            Case 40
                gnum = 4
            Case 41, 42, 43
                gnum = 60
            Case 90, 91
                gnum = 41
            Case 99
                gnum = 49
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Resets the seven counters to zero.
    ''' </summary>
    Public Sub siCRLTJSClear()
        iCC = 0
        iRR = 0
        iLL = 0
        iTT = 0
        iJJ = 0
        iSS = 0
        iSJ = 0
    End Sub

    Private Sub PrnPICS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' The timer is stopped before the controls go away, so a late tick cannot touch them.
        Timer1.Enabled = False
        Call SaveRegPrnPics()
        Publishimage.Dispose()
        Publishimage = Nothing
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Saves the raw text of the boxes. Text that does not parse is saved as it is and corrected by
    ''' the validators on the next load. Registry errors are ignored.
    ''' </summary>
    Private Sub SaveRegPrnPics()
        Try
            SaveSetting("ideaAI2026T", "BMPPublish", "PublishKind", indexofOption1.ToString())
            SaveSetting("ideaAI2026T", "BMPPublish", "PublishType", publishType)
            SaveSetting("ideaAI2026T", "BMPPublish", "Ydiff", txtYDiff.Text)
            SaveSetting("ideaAI2026T", "BMPPublish", "Xdiff", txtXDiff.Text)
            SaveSetting("ideaAI2026T", "BMPPublish", "PicHei", txtPicVert.Text)
            SaveSetting("ideaAI2026T", "BMPPublish", "PicWid", txtPicHoriz.Text)
            SaveSetting("ideaAI2026T", "BMPPublish", "Blue", wkBlue.ToString())
            SaveSetting("ideaAI2026T", "BMPPublish", "AntiA", wkintAntiAlias.ToString())
            SaveSetting("ideaAI2026T", "BMPPublish", "RedY", wkintRedYellow.ToString())

            SaveSetting("ideaAI2026T", "BMPPublish", "DPIValue", txtDPI.Text)
            SaveSetting("ideaAI2026T", "BMPPublish", "DPIYN", CInt(chkDPI.CheckState).ToString())
        Catch ex As Exception

        End Try
    End Sub

#Region "マウスホィールに対する追加"
    ''' <summary>
    ''' 独自の反応関数
    ''' </summary>
    ''' <param name="m"></param>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The condition fails only when both Ctrl and Alt are held. A horizontal tilt message for
        ' this form is handled only when GintTiltWheel > 0 and the panel has a horizontal bar.
        ' Every other message reaches the base procedure once, at the end.
        If ((Control.ModifierKeys And Keys.Control) <> Keys.Control) OrElse ((Control.ModifierKeys And Keys.Alt) <> Keys.Alt) Then
            If (GintTiltWheel > 0) Then ' ホイール対応ならば…
                Const WM_MOUSEHWHEEL As Integer = &H20E
                If (m.Msg = WM_MOUSEHWHEEL) Then ' ホイールが回った場合
                    If (m.HWnd = Me.Handle) Then ' 該当画面 かつ 有効 かつ スクロールバーがある場合
                        If (PanelPic.HorizontalScroll.Visible = True) Then

                            Call MyBase.WndProc(m)
                            If FireHScroll(m.WParam, m.LParam) Then
                                PanelPic.Refresh()
                            End If
                            ' Prevents the second call to the base procedure, which already saw
                            ' this message above.
                            Exit Sub ' ↑内の処理は行った場合
                        End If
                    End If
                End If
            End If
        End If
        ' ベース クラスの WndProc メソッドを呼ぶ
        Call MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Returns what Hbar_Scroll reports: True when the position moved or no horizontal bar is
    ''' shown.
    ''' </summary>
    Private Function FireHScroll(ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean

        ' The high word of wParam is the tilt-wheel delta. After the mask a negative delta arrives
        ' unsigned, so -120 becomes 65416. Only the sign is passed on, as 120 (right) or 1 (left).
        Dim nVal As Long = wParam.ToInt64() >> 16 And &HFFFF
        Dim wkLArgeC = PanelPic.HorizontalScroll.LargeChange
        Return ChangeHScroll(If(nVal < &H8000, 120, 1))


    End Function
    Private Function ChangeHScroll(ByVal nVal As Integer) As Boolean
        Dim nValmousewheel As Integer
        Dim wkLArgeC = PanelPic.HorizontalScroll.LargeChange
        ' FireHScroll passes 120 for a right tilt and 1 for a left one. 120 is a multiple of 120
        ' and maps to -120, so Hbar_Scroll moves +100 px. 1 is not, so it maps to +120 and moves
        ' -100 px.
        If nVal Mod 120 = 0 Then
            nValmousewheel = -120
        Else
            nValmousewheel = 120
        End If
        ' The rate of 100 makes one tilt step move 100 px. Near an end Hbar_Scroll falls back to
        ' 20 px, then 1 px.
        Return Hbar_Scroll(100, nValmousewheel)

    End Function


    ''' <summary>
    ''' Handles wheel events from the panel, Pic1 and the form. Marking the event handled stops the
    ''' panel's own wheel scrolling, so only the steps below apply.
    ''' </summary>
    Private Sub PanelPic_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelPic.MouseWheel, Pic1.MouseWheel, MyBase.MouseWheel
        If ((Control.ModifierKeys And Keys.Control) <> Keys.Control) OrElse ((Control.ModifierKeys And Keys.Alt) <> Keys.Alt) Then
            Dim wh As System.Windows.Forms.HandledMouseEventArgs
            wh = e
            Dim wkKARI As Boolean

            wh.Handled = True  '以降ホィール無効

            'ここでスクロールの速度を決定
            Dim wkRateOfMW As Integer = 100

            ' The mask includes all modifier bits, so any held Shift, Ctrl or Alt gives a non-zero
            ' value and scrolls horizontally. A plain wheel scrolls vertically.
            If (Control.ModifierKeys And (Keys.Control Or Keys.Shift Or Keys.Alt Or Keys.KeyCode Or Keys.Modifiers)) Then
                wkKARI = Hbar_Scroll(wkRateOfMW, e.Delta)
            Else
                wkKARI = Vbar_Scroll(wkRateOfMW, e.Delta)
            End If

            If wkKARI = True Then
                GC.Collect()
                PanelPic.Refresh()
            End If
        End If

    End Sub
    ''' <summary>
    ''' AutoScrollPosition reads back negative, so 0 - X is the current offset. Delta / -120 is the
    ''' step count, -1 for one notch forward. It tries 100 px, then 20 px, then 1 px, each only if
    ''' the offset stays at 0 or more and offset + LargeChange stays within Maximum, e.g. offset 500
    ''' and one notch forward give 400.
    ''' </summary>
    Private Function Hbar_Scroll(wkRateofMW As Integer, Delta As Integer) As Boolean
        If PanelPic.HorizontalScroll.Visible = True Then
            If (0 - PanelPic.AutoScrollPosition.X + (Delta / -120) * wkRateofMW >= 0 AndAlso 0 - PanelPic.AutoScrollPosition.X + PanelPic.HorizontalScroll.LargeChange + (Delta / -120) * wkRateofMW <= PanelPic.HorizontalScroll.Maximum AndAlso 0 - PanelPic.AutoScrollPosition.X + (Delta / -120) * wkRateofMW <= PanelPic.HorizontalScroll.Maximum) Then

                PanelPic.AutoScrollPosition = New Drawing.Point(
                                0 - PanelPic.AutoScrollPosition.X + (Delta / -120) * wkRateofMW, 0 - PanelPic.AutoScrollPosition.Y)
            ElseIf (0 - PanelPic.AutoScrollPosition.X + (Delta / -120) * CInt(wkRateofMW / 5) >= 0 AndAlso 0 - PanelPic.AutoScrollPosition.X + PanelPic.HorizontalScroll.LargeChange + (Delta / -120) * CInt(wkRateofMW / 5) <= PanelPic.HorizontalScroll.Maximum AndAlso 0 - PanelPic.AutoScrollPosition.X + (Delta / -120) * CInt(wkRateofMW / 5) <= PanelPic.HorizontalScroll.Maximum) Then

                PanelPic.AutoScrollPosition = New Drawing.Point(
                                    0 - PanelPic.AutoScrollPosition.X + (Delta / -120) * CInt(wkRateofMW / 5), 0 - PanelPic.AutoScrollPosition.Y)
            ElseIf (0 - PanelPic.AutoScrollPosition.X + (Delta / -120) >= 0 AndAlso 0 - PanelPic.AutoScrollPosition.X + PanelPic.HorizontalScroll.LargeChange <= PanelPic.HorizontalScroll.Maximum AndAlso 0 - PanelPic.AutoScrollPosition.X + 1 <= PanelPic.HorizontalScroll.Maximum) Then

                PanelPic.AutoScrollPosition = New Drawing.Point(
                                    0 - PanelPic.AutoScrollPosition.X + (Delta / -120), 0 - PanelPic.AutoScrollPosition.Y)
            Else
                ' False when no step size fits. A hidden bar returns True without moving.
                Return False
            End If

        End If
        Return True
    End Function
    ''' <summary>
    ''' Mirror of Hbar_Scroll for the vertical bar, keeping the horizontal offset as it is.
    ''' </summary>
    Private Function Vbar_Scroll(wkRateofMW As Integer, Delta As Integer) As Boolean
        If PanelPic.VerticalScroll.Visible = True Then
            If (0 - PanelPic.AutoScrollPosition.Y + (Delta / -120) * wkRateofMW >= 0 AndAlso 0 - PanelPic.AutoScrollPosition.Y + PanelPic.VerticalScroll.LargeChange + (Delta / -120) * wkRateofMW <= PanelPic.VerticalScroll.Maximum AndAlso 0 - PanelPic.AutoScrollPosition.Y + (Delta / -120) * wkRateofMW <= PanelPic.VerticalScroll.Maximum) Then

                PanelPic.AutoScrollPosition = New Drawing.Point(
                                0 - PanelPic.AutoScrollPosition.X, 0 - PanelPic.AutoScrollPosition.Y + (Delta / -120) * wkRateofMW)
            ElseIf (0 - PanelPic.AutoScrollPosition.Y + ((Delta / -120) * CInt(wkRateofMW / 5)) >= 0 AndAlso 0 - PanelPic.AutoScrollPosition.Y + PanelPic.VerticalScroll.LargeChange + ((Delta / -120) * CInt(wkRateofMW / 5)) <= PanelPic.VerticalScroll.Maximum AndAlso 0 - PanelPic.AutoScrollPosition.Y + (Delta / -120) * CInt(wkRateofMW / 5) <= PanelPic.VerticalScroll.Maximum) Then

                PanelPic.AutoScrollPosition = New Drawing.Point(
                                    0 - PanelPic.AutoScrollPosition.X, 0 - PanelPic.AutoScrollPosition.Y + ((Delta / -120) * CInt(wkRateofMW / 5)))
            ElseIf (0 - PanelPic.AutoScrollPosition.Y + (Delta / -120) >= 0 AndAlso 0 - PanelPic.AutoScrollPosition.Y + PanelPic.VerticalScroll.LargeChange <= PanelPic.VerticalScroll.Maximum AndAlso 0 - PanelPic.AutoScrollPosition.Y + 1 <= PanelPic.VerticalScroll.Maximum) Then

                PanelPic.AutoScrollPosition = New Drawing.Point(
                                    0 - PanelPic.AutoScrollPosition.X, CInt(0 - PanelPic.AutoScrollPosition.Y + ((Delta / -120))))
            Else
                Return False
            End If

        End If
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Mirrors chkRedYellow (0 or 1) only so it can be saved as RedY.
    ''' </summary>
    Private Sub chkRedYellow_CheckStateChanged(sender As Object, e As EventArgs) Handles chkRedYellow.CheckStateChanged
        wkintRedYellow = chkRedYellow.CheckState
    End Sub

    ''' <summary>
    ''' When the bitmap is smaller than the panel, nothing is drawn here, because Pic1's background
    ''' shows it. Otherwise the panel-sized window at the scroll offset is cut from Publishimage and
    ''' drawn at 0,0.
    ''' </summary>
    Private Sub PanelPic_Paint(sender As Object, e As PaintEventArgs) Handles PanelPic.Paint
        Try
            If Publishimage IsNot Nothing Then


                Dim bolOver As Boolean = False

                Dim wkwid As Integer = PanelPic.ClientRectangle.Width
                Dim wkhei As Integer = PanelPic.ClientRectangle.Height
                With Publishimage.Size
                    If .Width < wkwid Then
                        wkwid = .Width
                        bolOver = True
                    End If
                    If .Height < wkhei Then
                        wkhei = .Height
                        bolOver = True
                    End If
                End With

                '横及び縦の最大値を超えた場合の描画
                Dim wkBitMap As New Bitmap(wkwid, wkhei)
                Dim g As Graphics = Graphics.FromImage(wkBitMap)
                If chkDPI.Checked Then
                    If DPIXY > 0 Then
                        wkBitMap.SetResolution(DPIXY, DPIXY)
                    End If
                End If
                With Publishimage.Size

                    ' Trims the window at the bitmap's bottom and right edges. For example, height
                    ' 3000 scrolled to 2500 in an 800 px panel leaves 500 px.
                    If .Height + PanelPic.AutoScrollPosition.Y < wkhei Then
                        wkhei = .Height + PanelPic.AutoScrollPosition.Y
                    End If
                    If .Width + PanelPic.AutoScrollPosition.X < wkwid Then
                        wkwid = .Width + PanelPic.AutoScrollPosition.X
                    End If
                End With
                If bolOver = False Then
                    If (wkhei > 0) AndAlso (wkwid > 0) Then
                        Try
                            ' If Clone throws, the blank panel-sized bitmap is drawn instead.
                            Dim wkClone As Bitmap = Publishimage.Clone(New Rectangle(New Point(0 - PanelPic.AutoScrollPosition.X, 0 - PanelPic.AutoScrollPosition.Y), New Size(wkwid, wkhei)), Publishimage.PixelFormat)
                            g.Dispose()
                            wkBitMap.Dispose()
                            wkBitMap = wkClone
                        Catch ex As Exception

                        End Try

                    End If
                End If
                If bolOver = False AndAlso (PanelPic.VerticalScroll.Visible = True OrElse PanelPic.HorizontalScroll.Visible = True) AndAlso wkwid > 18 AndAlso wkhei > 18 Then
                    ' With a scroll bar visible, the clip is drawn into a rectangle 18 /
                    ' GSngSysFntHRatio pixels smaller in each direction, so DrawImage scales it to
                    ' that size.
                    e.Graphics.DrawImage(wkBitMap, 0, 0, wkwid - 18 / GSngSysFntHRatio, wkhei - 18 / GSngSysFntHRatio)
                ElseIf bolOver = False Then
                    e.Graphics.DrawImage(wkBitMap, 0, 0, wkwid, wkhei)
                End If
                g.Dispose()
                wkBitMap.Dispose()
                GC.Collect()

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A full refresh after resizing makes PanelPic_Paint cut a window that matches the new client
    ''' size.
    ''' </summary>
    Private Sub PrnPICS_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        Me.Refresh()
    End Sub

End Class
