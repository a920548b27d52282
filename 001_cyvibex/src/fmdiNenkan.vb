' Main MDI window of the annual-records program: it starts the program, opens a file named on the
' command line and routes every menu and toolbar command to the child forms. Numbered routers
' (FileItemClick, CalenderS, fmdiNenaClick, WSchange) are driven by thin click handlers, each
' passing a fixed index. The recent-file list lives in the registry under section "Recent", with a
' count in key "Num" and paths in keys "1" to "Num". RegSort and subGetRecentFiles keep that list
' and its File-menu items in step. Shared globals carry the state: gintUpdateFlg = 1 means unsaved
' changes and triggers a save prompt, gstrNDestName is the current file, and GintFileSuccess gates
' the Records and Summary menus. Load runs Main and menuStart_Renamed before any file opens, and
' Shown builds the recent list afterwards.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports System.Diagnostics
Imports System.IO
Imports System.Drawing.Printing

Friend Class fmdiNenkan
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Index 99 is one of the two values FileItemClick treats as exit; 6 is the other, used by the
    ''' last File menu item.
    ''' </summary>
    Private Const constMenuFileClose As Short = 99
    Private Const constMenuFileEnd As Short = 6
    'FileMenuの定数
    Private Const constMenuEditUndo As Short = 0
    Private Const constMenuEditNodo As Short = 1
    Private Const constMenuEditcopy As Short = 2
    Private Const constMenuEditCut As Short = 3
    Private Const constMenuEditPaste As Short = 4
    'EditメニューのDeleteはパレットでの対応
    'OptionMenuメニューの定数
    Private Const constMenuOptClass As Short = 0
    Private Const constMenuOptKamoku As Short = 1
    Private Const constMenuOptSensei As Short = 2
    Private Const constMenuOptJyugyo As Short = 3
    Private Const constMenuOptCheck As Short = 4
    Private Const constMenuOptOption As Short = 5
    'DispMenuメニューの定数
    Private Const constMenuDspClass As Short = 0
    Private Const constMenuDspKamoku As Short = 1
    Private Const constMenuDspSensei As Short = 2
    Private Const constMenuDspSentaku As Short = 3
    ''' <summary>
    ''' MergeIndex (the registry key number) of the recent-file item last under the mouse;
    ''' ContDelete_Click deletes that entry, and 0 means none.
    ''' </summary>
    Private IntTSMI As Short
    ''' <summary>
    ''' Set only when a file was opened from the command line in Load; Shown then skips the startup
    ''' dialog.
    ''' </summary>
    Private shownascomm As Boolean = False
    ''' <summary>
    ''' Re-entry guard for RECENTopen: set on entry and cleared on every exit path, so a second
    ''' request arriving during DoEvents is ignored.
    ''' </summary>
    Private bp As Boolean
    ''' <summary>
    ''' Keeps the Display menu disabled while the report form is visible, since showing the report
    ''' again would do nothing.
    ''' </summary>
    Public Sub fmdiDisp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If frmReport.Visible = True Then
            fmdidisp.Enabled = False
        Else
            fmdidisp.Enabled = True
        End If
    End Sub
    Public Sub fmdiDispRepo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        frmReport.Visible = True
    End Sub
    ''' <summary>
    ''' Closes every MDI child except the one named "frmReport", so the report survives most menu
    ''' commands; the match is by form name, not by reference.
    ''' </summary>
    Public Sub MdiUnAll()
        Dim Foan As Form
        For Each Foan In Me.MdiChildren
            If Foan.Name <> "frmReport" Then Foan.Close()
        Next Foan
    End Sub
    ''' <summary>
    ''' Unlike MdiUnAll this also closes the report; callers that need it afterwards must show it
    ''' again, as FileItemClick case 1 does.
    ''' </summary>
    Public Sub UNAll()
        Dim Foan As Form
        For Each Foan In Me.MdiChildren
            Foan.Close()
        Next Foan
    End Sub
    ''' <summary>
    ''' Compares by reference, so only that exact instance stays open; CalenderS case 3 uses it to
    ''' keep the calendar form while closing even the report.
    ''' </summary>
    Public Sub UNAllWithoutForm(ByVal ExceptFrm As Form)
        Dim Foan As Form
        For Each Foan In Me.MdiChildren
            If Foan IsNot ExceptFrm Then Foan.Close()
        Next Foan
    End Sub
    ''' <summary>
    ''' The version text is refreshed both here and in DropDownOpening, so the item is correct
    ''' before the menu is first drawn.
    ''' </summary>
    Public Sub HelpMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpMenu.Click
        menuVER.Text = "バージョン　V " & My.Application.Info.Version.ToString
    End Sub
    Private Sub HelpMenu_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenu.DropDownOpening
        menuVER.Text = "バージョン　V " & My.Application.Info.Version.ToString
    End Sub
    ''' <summary>
    ''' Startup sequence: Main runs first so that the globals used below, such as GSngSysFntHRatio,
    ''' are read only after it has run. Sizing, help path and the initial menu state come next, then
    ''' registry settings, then an optional command-line file.
    ''' </summary>
    Private Sub fmdiNenkan_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim intCHK As Short
        Call Main()
        ' Each toolbar button is divided by the font ratio; with ratio 1.25 a 30 x 30 button
        ' becomes 24 x 24. Option Strict Off lets the Single quotient convert to Integer
        ' implicitly.
        ToolStripButton1.Size = New Size(ToolStripButton1.Width / GSngSysFntHRatio, ToolStripButton1.Height / GSngSysFntHRatio)
        ToolStripButton2.Size = New Size(ToolStripButton2.Width / GSngSysFntHRatio, ToolStripButton2.Height / GSngSysFntHRatio)
        ToolStripButton3.Size = New Size(ToolStripButton3.Width / GSngSysFntHRatio, ToolStripButton3.Height / GSngSysFntHRatio)
        ToolStripButton4.Size = New Size(ToolStripButton4.Width / GSngSysFntHRatio, ToolStripButton4.Height / GSngSysFntHRatio)
        ToolStripButton5.Size = New Size(ToolStripButton5.Width / GSngSysFntHRatio, ToolStripButton5.Height / GSngSysFntHRatio)
        ' The help file is looked up beside the executable, not in the current directory.
        HelpProvider1.HelpNamespace = System.IO.Path.Combine(Application.StartupPath, "cyvibex.chm")
        ' The base window size of 854 x 520 is scaled the same way; at ratio 1.25 it becomes 683 x
        ' 416 before centering.
        Me.Height = 520.0! / GSngSysFntHRatio
        Me.Width = 854.0! / GSngSysFntHRatio
        CenterToScreen()
        Call menuStart_Renamed()
        subGetReg()
        ' GetCommandLineArgs puts the executable path at element 0, so args(1) is the first real
        ' argument.
        Dim args() As String = System.Environment.GetCommandLineArgs()
        If args IsNot Nothing Then
            If args.Length > 1 AndAlso Not args(1) Is Nothing AndAlso args(1) <> "" Then
                ' Quotation marks are removed before trimming, because a path passed by the shell
                ' may arrive wrapped in quotes.
                Dim FileN As String = VB.Trim(args(1).Replace("""", "").Trim)
                ' Opens the file only if its folder and the file exist and the extension is
                ' exactly ".idj" or ".idjx". The comparison is case-sensitive, and a bare name
                ' with no folder fails because GetDirectoryName returns "" and
                ' Directory.Exists("") is False.
                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(FileN)) AndAlso _
                   System.IO.File.Exists(FileN) AndAlso _
                 (System.IO.Path.GetExtension(FileN) = ".idj" OrElse System.IO.Path.GetExtension(FileN) = ".idjx") Then
                    ' All three path globals point at the same file before subGetNewNFile reads
                    ' it.
                    gstrDataFileName = FileN
                    gstrDESTPATH = FileN
                    gstrNDestName = FileN
                    frmMsg.Show()
                    frmMsg.Width = 298.0! / GSngSysFntHRatio
                    frmMsg.Height = 140.0! / GSngSysFntHRatio
                    frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
                    Call SetMousePtr(gintMOUSE_HOURGLASS)
                    Call subGetNewNFile()
                    If gstrNDestName <> "" Then
                        ' A name ending in "n" or "N" is rewritten to the results extension. For
                        ' "a.idn", Len is 5, Mid$ replaces character 5 to give "a.idj", and
                        ' appending "x" gives "a.idjx". Later saves therefore go to the new name.
                        If VB.Right(gstrNDestName, 1) = "n" Or VB.Right(gstrNDestName, 1) = "N" Then
                            MsgBox("年間計画ファイル(.idn)を読み込みました。保存の際には年間実績ファイル(.idjx)として拡張子が変わって保存されます", MsgBoxStyle.OkOnly, "確認")
                            intCHK = Len(gstrNDestName)
                            Mid$(gstrNDestName, (intCHK), 1) = "j"
                            gstrNDestName = gstrNDestName & "x"
                        End If
                    End If
                    ' A freshly loaded file has no unsaved changes, so the save prompt on exit is
                    ' suppressed.
                    gintUpdateFlg = 0
                    Call SetMousePtr(gintMOUSE_DEFAULT)
                    If gstrNDestName = "" Then
                        gstrNDestName = ""
                    Else
                        ' The fiscal year is turned into full-width digits with the Japanese
                        ' locale 1041, so 2024 shows as "２０２４" in the title.
                        Me.Text = "イデアのAI時間割 年間実績 ：" & VB.StrConv(CStr(gintNENDO), VbStrConv.Wide, 1041) & "年度の実績　" & gstrNDestName
                        menuGoOk()
                    End If
                    shownascomm = True
                End If
            End If
        End If
    End Sub
    Public Sub mdiFileNew()
        frmSinki.Show()
    End Sub
    ''' <summary>
    ''' If gintUpdateFlg is 1, the user is asked to save: Yes writes to the current file, No drops
    ''' the changes, and Cancel sets eventArgs.Cancel so the program stays open. Closing the
    ''' children happens only when a prompt was shown.
    ''' </summary>
    Private Sub fmdiNenkan_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim response As Short
        If gintUpdateFlg = 1 Then
            response = MsgBox("現在の内容をファイルに保存しますか？", MsgBoxStyle.YesNoCancel, "保存しますか")
            Select Case response
                Case MsgBoxResult.Yes
                    Call NboolOpenWriteFile(gstrNDestName)
                    gintUpdateFlg = 0
                Case MsgBoxResult.No
                    gintUpdateFlg = 0
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
            Call MdiUnAll()
        End If
        ' Closes the first external viewer window whose title contains the guide PDF name. This
        ' runs only when that PDF is in the current directory and a help process was recorded. Any
        ' exception is swallowed so that closing is never blocked.
        Try
            If Not System.IO.File.Exists(CurDir() & "\" & "詳細ガイド.pdf") Then
            Else
                If Not PRCHelp Is Nothing Then
                    Dim i, j As Integer
                    If GstrNameOfHelpP <> "" Then
                        Dim arrProcess() As Process = System.Diagnostics.Process.GetProcessesByName(GstrNameOfHelpP)
                        j = arrProcess.Length - 1
                        For i = 0 To j
                            If arrProcess(i).MainWindowTitle.Contains("詳細ガイド.pdf") Then
                                arrProcess(i).CloseMainWindow()
                                Return
                            End If
                        Next i
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds the File-menu entries from the registry. Entry i is inserted at position 8 + i, so
    ''' entries start at 9. Its MergeIndex holds the registry key number i, and its Name "MRecent"
    ''' &amp; i is what MRecent_Keydown looks for. Each handler is removed before it is added, so
    ''' repeated calls from RegSort never attach it twice.
    ''' </summary>
    Public Sub subGetRecentFiles()
        ' With Resume Next a failure in any statement, such as an out-of-range insert, skips only
        ' that statement and the loop continues.
        On Error Resume Next
        Dim i As Short
        Dim FName As String
        ' GetSetting returns a string; Option Strict Off converts it to the numeric count
        ' implicitly, and the default "0" gives an empty list.
        giRecentNumber = GetSetting(gconstCyviBexRegName, "Recent", "Num", CStr(0))
        ' With no entries the method returns before hiding ToolStripMenuItem8 or moving
        ' ToolStripMenuItem9, so the menu keeps its designer layout.
        If giRecentNumber = 0 Then
            Exit Sub
        End If
        For i = 1 To giRecentNumber
            FName = GetSetting(gconstCyviBexRegName, "Recent", Trim(Str(i)), "")
            fmdiFile.DropDownItems.Insert(8 + i, New ToolStripMenuItem(FName))
            fmdiFile.DropDownItems(8 + i).MergeIndex = i
            fmdiFile.DropDownItems(8 + i).Name = "MRecent" & i.ToString
            RemoveHandler fmdiFile.DropDownItems(8 + i).Click, AddressOf ToolStripMenuItem8_Click
            AddHandler fmdiFile.DropDownItems(8 + i).Click, AddressOf ToolStripMenuItem8_Click
            Load_Recent_comment(FName, fmdiFile.DropDownItems(8 + i))
        Next
        RemoveHandler fmdiFile.DropDown.KeyUp, AddressOf MRecent_Keydown
        AddHandler fmdiFile.DropDown.KeyUp, AddressOf MRecent_Keydown
        ' The placeholder item is hidden, and the exit item is removed and added again so it stays
        ' last, below the newly inserted entries.
        ToolStripMenuItem8.Visible = False
        fmdiFile.DropDownItems.Remove(ToolStripMenuItem9)
        fmdiFile.DropDownItems.Add(ToolStripMenuItem9)

        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Delete removes the selected recent entry through RegSort, while Enter or Space opens it
    ''' through RECENTopen. Other keys are ignored. The scan starts at position 8 and stops at the
    ''' first selected item whose name contains "MRecent". Its MergeIndex is the registry key
    ''' number.
    ''' </summary>
    Public Sub MRecent_Keydown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim Index As Short = 0
        Dim i As Short
        Dim Flag As Boolean = True
        If e.KeyCode = Keys.Delete Then
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
            Flag = False
        Else
            Exit Sub
        End If
        For i = 8 To fmdiFile.DropDownItems.Count - 1
            If fmdiFile.DropDownItems(i).Selected Then
                If InStr(fmdiFile.DropDownItems(i).Name, "MRecent") Then
                    Index = fmdiFile.DropDownItems(i).MergeIndex
                    Exit For
                Else
                    Index = 0
                End If
            End If
        Next i
        ' Index stays 0 when the selected item is not a recent entry or nothing is selected, so
        ' neither deletion nor opening happens.
        If Index = 0 Then Exit Sub
        If Flag Then
            RegSort(Index)
        Else
            RECENTopen(Index)
        End If
    End Sub
    ''' <summary>
    ''' Opens the recent file stored under registry key Index. Children other than the report are
    ''' closed first and the save prompt follows. Cancel restores the cursor and clears bp before
    ''' leaving.
    ''' </summary>
    Public Sub RECENTopen(ByVal Index As Short)
        If bp Then Exit Sub
        bp = True
        On Error Resume Next
        Dim response As Short
        Dim fname As String
        Call SetMousePtr(gintMOUSE_HOURGLASS)
        Call MdiUnAll()
        fname = GetSetting(gconstCyviBexRegName, "Recent", Trim(Str(Index)), "")
        If gintUpdateFlg = 1 Then
            response = MsgBox("保存されていないファイルがあります。現在の内容を保存しますか？", MsgBoxStyle.YesNoCancel, "ファイルを保存しますか")
            Select Case response
                Case MsgBoxResult.Yes
                    Call NboolOpenWriteFile(gstrNDestName)
                    gintUpdateFlg = 0
                Case MsgBoxResult.No
                    gintUpdateFlg = 0
                Case MsgBoxResult.Cancel
                    Call SetMousePtr(gintMOUSE_DEFAULT)
                    bp = False
                    Exit Sub
            End Select
        End If
        gstrNDestName = fname
        gstrDESTPATH = fname
        ' DoEvents lets closed children and the message form repaint before the file is read.
        System.Windows.Forms.Application.DoEvents()
        If gstrDESTPATH <> "" Then
            frmMsg.Show()
            frmMsg.Width = 298.0! / GSngSysFntHRatio
            frmMsg.Height = 140.0! / GSngSysFntHRatio
            frmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
            ' FileExists returning 0 means the file is gone; the current name is cleared, the
            ' message form closed and bp reset before the warning.
            If FileExists(gstrDESTPATH) = 0 Then
                gstrNDestName = ""
                frmMsg.Close()
                Call SetMousePtr(gintMOUSE_DEFAULT)
                MsgBox("ファイルが見つかりませんでした。ファイルが存在するかどうか確認してください。", MsgBoxStyle.OkOnly, "確認")
                bp = False
                Exit Sub
            End If
            Call subGetNewNFile()
            ' After a successful read the file is pushed onto the recent list, and RegSort(0)
            ' rebuilds the menu items from the updated registry.
            subPutRecentFiles(gstrNDestName)
            Call RegSort(0)
            If gstrNDestName <> "" Then
                ' Same ".idn" to ".idjx" renaming as in Load: the last character becomes "j" and
                ' "x" is appended.
                If VB.Right(gstrNDestName, 1) = "n" Or VB.Right(gstrNDestName, 1) = "N" Then
                    MsgBox("年間計画ファイル(.idn)を読み込みました。保存の際には年間実績ファイル(.idjx)として拡張子が変わって保存されます", MsgBoxStyle.OkOnly, "確認")
                    Dim intCHK = Len(gstrNDestName)
                    Mid$(gstrNDestName, CShort(intCHK), 1) = "j"
                    gstrNDestName = gstrNDestName & "x"
                End If
            End If
            Call SetMousePtr(gintMOUSE_DEFAULT)
            gintUpdateFlg = 0
            Call menuGoOk()
            Me.Text = "イデアのAI時間割 年間実績 ：" & VB.StrConv(CStr(gintNENDO), VbStrConv.Wide, 1041) & "年度の実績　" & gstrNDestName
        End If
        ' The report is shown on every path that reaches here, including an empty registry entry
        ' where nothing was loaded.
        frmReport.Visible = True
        Call SetMousePtr(gintMOUSE_DEFAULT)
        bp = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Puts the menus into the no-file state: GintFileSuccess is 0, only New and Open are enabled
    ''' on the toolbar, and saving, printing, Records and Summary are disabled. The Window menu ends
    ''' up enabled because its last assignment is True.
    ''' </summary>
    Public Sub menuStart_Renamed()
        GintFileSuccess = 0
        ToolStripButton1.Enabled = True
        ToolStripButton2.Enabled = True
        ToolStripButton3.Enabled = False
        ToolStripButton4.Enabled = False
        ToolStripMenuItem4.Enabled = False
        ToolStripMenuItem5.Enabled = False
        ToolStripMenuItem6.Enabled = False
        ToolStripMenuItem7.Enabled = False
        RecordsMenu.Enabled = False
        SummaryMenu.Enabled = False
        window.Enabled = False
        RecordsMenu.Enabled = False
        SummaryMenu.Enabled = False
        window.Enabled = True
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Toolbar buttons reuse the File menu router: 0 new, 1 open, 2 save, and 5 print.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Call FileItemClick(0)
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Call FileItemClick(1)
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Call FileItemClick(2)
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Call FileItemClick(5) '印刷
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Call subHELPOpen(Me, "")
    End Sub
    ''' <summary>
    ''' Before drawing, the chosen printer name, paper source, paper size and orientation are copied
    ''' into globals and stored by SAVEREG, so the next run starts with them. The event arguments
    ''' and Graphics are then published in PPEV and PrintGraphics for CDLinsatuN to draw the page.
    ''' </summary>
    Public Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        gstrRDevName = PrintDialog1.PrinterSettings.PrinterName
        gintRPaperBin = PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSource.RawKind
        gintRPaperSize = CType(PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize.RawKind, System.Drawing.Printing.PaperKind)
        gintROrientation = PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape
        Call SAVEREG()
        PPEV = e
        PrintGraphics = e.Graphics
        Call CDLinsatuN()
    End Sub
    ''' <summary>
    ''' The recent list is built only after the window appears. The startup dialog is modal and
    ''' skipped when a command-line file was already opened.
    ''' </summary>
    Private Sub fmdiNenkan_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call subGetRecentFiles()
        If Not shownascomm Then frmKidou.ShowDialog(Me) : frmKidou.BringToFront()
        Try
            ' If the window's top-left corner lies outside the screen that holds most of it, for
            ' example after a monitor was removed, the window moves to that screen's working-area
            ' origin; any error is ignored.
            Dim transformedLocation As Screen = Screen.FromControl(Me)
            If Not transformedLocation.Bounds.Contains(Location) Then Location = transformedLocation.WorkingArea.Location
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Dispatcher for the calendar and records commands. The index is stored in gintCalender before
    ''' branching; case 3 overwrites it with 0 and case 11 with 3. Every case except 3 first closes
    ''' the children other than the report.
    ''' </summary>
    Private Sub CalenderS(ByVal Index As Short)
        Dim i As Short
        Dim MOTO As String
        Dim LNGRET As Short
        gintCalender = Index
        If Index <> 3 Then Call MdiUnAll()
        Select Case Index
            ' 設定指示
            Case 0
                frmCalSet.Show()
                frmCalSet.Text = "カレンダ設定"
            Case 1
                frmKikan3.ShowDialog(Me)
            Case 2
                frmKikan4.ShowDialog(Me)
            Case 3
                Dim strYoubi As String
                gintCalender = 0
                ' Case 3 keeps only the calendar form open, closing even the report, then edits
                ' the first day of workNenKan.
                Call UNAllWithoutForm(frmCalSet)
                If frmCalSet.Visible = False Then frmCalSet.Show()
                frmCalSet.Text = "カレンダ設定"
                ' intYOBI 0 to 6 maps Monday to Sunday; any other value shows full-width blanks so
                ' the caption keeps its width.
                Select Case workNenKan(1).intYOBI
                    Case 0
                        strYoubi = "（月）"
                    Case 1
                        strYoubi = "（火）"
                    Case 2
                        strYoubi = "（水）"
                    Case 3
                        strYoubi = "（木）"
                    Case 4
                        strYoubi = "（金）"
                    Case 5
                        strYoubi = "（土）"
                    Case 6
                        strYoubi = "（日）"
                    Case Else
                        strYoubi = "　　　"
                End Select
                ' Format "\/#0 " writes a literal slash, at least one digit and a space, so day 5
                ' gives "/5 " and the caption ends with "/5 （金）" when intYOBI is 4.
                WorkDaysetcap = gstrNENGETU(CInt(workNenKan(1).intNenGetu)) & VB.Format(workNenKan(1).intNiti, "\/#0 ") & strYoubi
                workNenIndex = 1
                ' Nine period values (0 to 8) of day 1 are copied into workIJigen for the dialog
                ' to edit; only OK triggers the redraw.
                ReDim workIJigen(8)
                For i = 0 To 8
                    workIJigen(i) = workNenKan(workNenIndex).intJigen(i)
                Next
                Dim response As DialogResult
                response = frmCalChilSet.ShowDialog(Me)
                If response = Windows.Forms.DialogResult.OK Then
                    ''復元処理
                    frmCalSet.FrmCalendType = 1
                    frmCalSet.subpicCalenderDISP()
                End If
            Case 11
                gintCalender = 3
                frmCalSet.Show()
                frmCalSet.Text = "授業実績の入力"
            Case 12
                frmKikan2.ShowDialog(Me)
            Case 13
                frmKikan5.ShowDialog(Me)
            Case 21 ''' 時間割にもどる
                ' The previous timetable name is kept so that cancelling the file dialog, which
                ' returns "", restores it unchanged.
                MOTO = gstrJikanFile
                gstrJikanFile = NstrGetPathName(gconstFileoutOpen)
                If gstrJikanFile = "" Then
                    gstrJikanFile = MOTO
                    Exit Sub
                End If
                Call SetMousePtr(gintMOUSE_HOURGLASS)
                gstrDataFileName = gstrJikanFile
                gstrDESTPATH = gstrJikanFile
                FrmMsg.Show()
                FrmMsg.Width = 298.0! / GSngSysFntHRatio
                FrmMsg.Height = 140.0! / GSngSysFntHRatio
                FrmMsg.lblMessage.Text = gstrDESTPATH & "を読み込み中です"
                ' A name containing ".idd" (case-insensitive) is read by subGetNewFile with IDEFLG
                ' 0; any other name goes to FunGetIdeFileJ with IDEFLG 1.
                If InStr(1, gstrDataFileName, ".idd", vbTextCompare) > 0 Then
                    IDEFLG = 0
                    Call subGetNewFile()
                Else
                    IDEFLG = 1
                    LNGRET = FunGetIdeFileJ(gstrDataFileName)
                End If
                Call subNameSET()
                FrmMsg.Close()
                ' The update flag is set to 1, so closing or opening another file afterwards asks
                ' whether to save.
                gintUpdateFlg = 1
                Call SetMousePtr(gintMOUSE_DEFAULT)
                frmReport.Visible = True
                Call frmReport.frmReport_Paint(frmReport)
        End Select
    End Sub
    Private Sub ToolStripMenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem12.Click
        Call CalenderS(0)
    End Sub
    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Call CalenderS(1)
    End Sub
    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click
        Call CalenderS(2)
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Call CalenderS(3)
    End Sub
    Private Sub ToolStripMenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem15.Click
        Call CalenderS(11)
    End Sub
    Private Sub ToolStripMenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem16.Click
        Call CalenderS(12)
    End Sub
    Private Sub ToolStripMenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem17.Click
        Call CalenderS(13)
    End Sub
    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        Call CalenderS(21)
    End Sub
    ''' <summary>
    ''' Index 0 only rebuilds the menu. Otherwise it deletes key Index and shifts higher keys down
    ''' one. With Num 3 and Index 2, key 3 is copied to key 2, key 3 is deleted and Num becomes 2.
    ''' With Index equal to Num nothing shifts, and the last key was already deleted directly.
    ''' </summary>
    Public Sub RegSort(ByVal Index As Short)
        Dim MAX, i As Integer
        Dim Moto As String
        If Index <> 0 Then
            Call DeleteSetting(gconstCyviBexRegName, "Recent", CStr(Index))
            MAX = GetSetting(gconstCyviBexRegName, "Recent", "Num", "")
            If Index < MAX Then
                For i = Index + 1 To MAX
                    Moto = GetSetting(gconstCyviBexRegName, "Recent", CStr(i), "")
                    Call SaveSetting(gconstCyviBexRegName, "Recent", CStr(i - 1), Moto)
                Next
            End If
            If MAX <> 1 And Index <> MAX Then
                Call DeleteSetting(gconstCyviBexRegName, "Recent", CStr(MAX))
            End If
            Call SaveSetting(gconstCyviBexRegName, "Recent", "Num", CStr(MAX - 1))
            ' One menu item per old entry is removed at position 8 before subGetRecentFiles
            ' inserts the new set.
            For i = 1 To MAX
                fmdiFile.DropDownItems.RemoveAt(8)
            Next i
        Else
            ' The upper bound is evaluated once, so Count - 9 items are removed from position 8,
            ' leaving the last item, the exit entry. With 14 items, 5 are removed.
            For i = 8 To fmdiFile.DropDownItems.Count - 2
                fmdiFile.DropDownItems.RemoveAt(8)
            Next
        End If
        Call subGetRecentFiles()
    End Sub
    ''' <summary>
    ''' Late-bound read of the hovered item's MergeIndex, possible because Option Strict is Off.
    ''' </summary>
    Private Sub ToolStripMenuItem8_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripMenuItem8.MouseMove
        IntTSMI = sender.MergeIndex
    End Sub
    Private Sub ContDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContDelete.Click
        If IntTSMI <> 0 And IntTSMI <> 0 Then
            Call RegSort(IntTSMI)
        End If
    End Sub
    ''' <summary>
    ''' File-command router. Cases 0, 1, 6 and 99 share the same save prompt: Yes writes to
    ''' gstrNDestName and records it as recent, No discards the changes, and Cancel stops the
    ''' command. Case 0 keeps the report open, while case 1 closes it and shows it again at the end.
    ''' </summary>
    Public Sub FileItemClick(ByVal Index As Short)
        Dim response As Short
        Dim FName As String = ""
        Select Case Index
            Case 0 ''新規作成
                Call MdiUnAll() ''全ての子ウィンドウを閉じる
                If gintUpdateFlg = 1 Then
                    response = MsgBox("保存されていないファイルがあります。現在の内容を保存しますか？", MsgBoxStyle.YesNoCancel, "ファイルを保存しますか")
                    Select Case response
                        Case MsgBoxResult.Yes
                            Call NboolOpenWriteFile(gstrNDestName)
                            Call subPutRecentFiles(gstrNDestName)
                            gintUpdateFlg = 0
                        Case MsgBoxResult.No
                            gintUpdateFlg = 0
                        Case MsgBoxResult.Cancel
                            Exit Sub
                    End Select
                End If
                Call mdiFileNew()
            Case 1 ''ファイルを開く
                Call UNAll()
                If gintUpdateFlg = 1 Then
                    response = MsgBox("保存されていないファイルがあります。現在の内容を保存しますか？", MsgBoxStyle.YesNoCancel, "ファイルを保存しますか")
                    Select Case response
                        Case MsgBoxResult.Yes
                            Call NboolOpenWriteFile(gstrNDestName)
                            Call subPutRecentFiles(gstrNDestName)
                            gintUpdateFlg = 0
                        Case MsgBoxResult.No
                            gintUpdateFlg = 0
                        Case MsgBoxResult.Cancel
                            Exit Sub
                    End Select
                End If
                ' The menus, recent list and title change only when reading succeeds. The menu
                ' rebuild and report display run either way.
                If NboolOpenReadFile() = True Then
                    Call menuGoOk()
                    Call subPutRecentFiles(gstrNDestName)
                    Me.Text = "イデアのAI時間割 年間実績 ：" & VB.StrConv(CStr(gintNENDO), VbStrConv.Wide, 1041) & "年度の実績　" & gstrNDestName
                End If
                Call RegSort(0)
                frmReport.Show()
            Case 2 ''上書き保存
                ' Save to the current name; a False result leaves the title, recent list and
                ' update flag unchanged.
                If Not NboolOpenWriteFile(gstrNDestName) Then Exit Sub
                Call subPutRecentFiles(gstrNDestName)
                Call RegSort(0)
                Me.Text = "イデアのAI時間割 年間実績 ：" & VB.StrConv(CStr(gintNENDO), VbStrConv.Wide, 1041) & "年度の実績　" & gstrNDestName
                gintUpdateFlg = 0
            Case 3 ''名前を付けて保存
                ' Save As passes an empty name rather than the current one. The recent list and
                ' title afterwards read gstrNDestName, so they show whatever name that global
                ' holds after the write.
                If Not NboolOpenWriteFile(FName) Then Exit Sub
                Call subPutRecentFiles(gstrNDestName)
                Call RegSort(0)
                Me.Text = "イデアのAI時間割 年間実績 ：" & VB.StrConv(CStr(gintNENDO), VbStrConv.Wide, 1041) & "年度の実績　" & gstrNDestName
                gintUpdateFlg = 0
            Case 4  '印刷設定
                ' Both print commands check the printer settings first and stop with a message, so
                ' no print form opens without a usable printer.
                If (Not CheckPrinterSettings()) Then
                    MsgBox("プリンターが正しくインストールされていません。プリンターが一つ以上インストールされていることを確認してください。", MsgBoxStyle.OkOnly, "印刷")
                    Exit Sub
                End If
                Call MdiUnAll() ''全ての子ウィンドウを閉じる
                fmdcPrnSettei.Show()
            Case 5  '印刷＆ファイル出力
                If (Not CheckPrinterSettings()) Then
                    MsgBox("プリンターが正しくインストールされていません。プリンターが一つ以上インストールされていることを確認してください。", MsgBoxStyle.OkOnly, "印刷")
                    Exit Sub
                End If
                Call MdiUnAll() ''全ての子ウィンドウを閉じる
                frmSenPrn1.Show()
            Case 99 ''終了
                Call MdiUnAll() ''全ての子ウィンドウを閉じる
                If gintUpdateFlg = 1 Then
                    response = MsgBox("現在の内容をファイルに保存しますか？", MsgBoxStyle.YesNoCancel, "保存しますか")
                    Select Case response
                        Case MsgBoxResult.Yes
                            Call NboolOpenWriteFile(gstrNDestName)
                            Call subPutRecentFiles(gstrNDestName)
                            gintUpdateFlg = 0
                        Case MsgBoxResult.No
                            gintUpdateFlg = 0
                        Case MsgBoxResult.Cancel
                            Exit Sub
                    End Select
                End If
                ' The flag is already 0 when Me.Close runs, so FormClosing does not ask a second
                ' time.
                Me.Close()
            Case 6  ''終了
                Call MdiUnAll() ''全ての子ウィンドウを閉じる
                If gintUpdateFlg = 1 Then
                    response = MsgBox("現在の内容をファイルに保存しますか？", MsgBoxStyle.YesNoCancel, "保存しますか")
                    Select Case response
                        Case MsgBoxResult.Yes
                            Call NboolOpenWriteFile(gstrNDestName)
                            Call subPutRecentFiles(gstrNDestName)
                            gintUpdateFlg = 0
                        Case MsgBoxResult.No
                            gintUpdateFlg = 0
                        Case MsgBoxResult.Cancel
                            Exit Sub
                    End Select
                End If
                Me.Close()
        End Select
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Call FileItemClick(0)
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Call FileItemClick(1)
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Call FileItemClick(2)
    End Sub
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Call FileItemClick(3)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Call FileItemClick(4)
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Call FileItemClick(5)
    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Call FileItemClick(6)
    End Sub
    ''' <summary>
    ''' Summary router: every index first closes the children other than the report. Index 0 opens
    ''' the period dialog modally, while the others open non-modal forms.
    ''' </summary>
    Public Sub fmdiNenaClick(ByVal Index As Short)
        Call MdiUnAll() ''全ての子ウィンドウを閉じる
        Select Case Index
            Case 0 ''計算期間
                frmKikan.ShowDialog(Me)
            Case 10 ''クラスの授業実績集計
                frmJyuDilgClass.Show()
            Case 12 ''クラスの授業実績一覧
                ClassResultsForm.Show()
            Case 20 ''先生の授業実績集計
                frmJyuDilgTea.Show()
            Case 22 ''先生の授業実績一覧
                frmJyuDilgTeaA.Show()
            Case 30 ''期間内の確保可授業時数
                frmJisuSum.Show()
        End Select
    End Sub
    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        Call fmdiNenaClick(0)
    End Sub
    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        Call fmdiNenaClick(10)
    End Sub
    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        Call fmdiNenaClick(12)
    End Sub
    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        Call fmdiNenaClick(20)
    End Sub
    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click
        Call fmdiNenaClick(22)
    End Sub
    Private Sub ToolStripMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        Call fmdiNenaClick(30)
    End Sub
    ''' <summary>
    ''' Index 0 cascades, 1 tiles horizontally and 2 arranges minimized children; other values do
    ''' nothing.
    ''' </summary>
    Public Sub WSchange(ByVal Index As Short)
        Select Case Index
            Case 0 ''重ねて表示
                LayoutMdi(MdiLayout.Cascade)
            Case 1 ''並べて表示
                LayoutMdi(MdiLayout.TileHorizontal)
            Case 2 ''アイコンの整列
                LayoutMdi(MdiLayout.ArrangeIcons)
        End Select
    End Sub
    Private Sub ToolStripMenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem29.Click
        Call WSchange(0)
    End Sub
    Private Sub ToolStripMenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem30.Click
        Call WSchange(1)
    End Sub
    Private Sub ToolStripMenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem31.Click
        Call WSchange(2)
    End Sub
    Private Sub ToolStripMenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem33.Click
        Call subHELPOpen(Me, "")
    End Sub
    Private Sub menuVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuVER.Click
        MsgBox("現在のバージョン　V " & My.Application.Info.Version.ToString & "　", MsgBoxStyle.Information, "バージョン情報")
    End Sub
    ''' <summary>
    ''' The current-settings item is disabled while the report is visible; its click only shows the
    ''' report when hidden.
    ''' </summary>
    Private Sub fmdidisp_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles fmdidisp.DropDownOpening
        If frmReport.Visible = True Then
            CurrentSettingsMenuItem.Enabled = False
        Else
            CurrentSettingsMenuItem.Enabled = True
        End If
    End Sub
    Private Sub CurrentSettingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentSettingsMenuItem.Click
        If frmReport.Visible = False Then frmReport.Show()
    End Sub
    ''' <summary>
    ''' Also attached to each recent entry by subGetRecentFiles. The late-bound MergeIndex is the
    ''' registry key number passed to RECENTopen, and the dropdown is then hidden explicitly.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If sender.MergeIndex IsNot Nothing Then
            Call RECENTopen(CShort(sender.MergeIndex))
            Call fmdiFile.HideDropDown()
        End If
    End Sub
    ''' <summary>
    ''' After a print job ends, the print form is shown again if it was hidden.
    ''' </summary>
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        If frmSenPrn1.Visible = False Then frmSenPrn1.Show()
    End Sub
    ''' <summary>
    ''' The results-entry commands are enabled only while GintFileSuccess is 1; the check runs each
    ''' time the menu opens, so it follows the current file state.
    ''' </summary>
    Private Sub RecordsMenu_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecordsMenu.DropDownOpening
        If GintFileSuccess = 1 Then
            ToolStripMenuItem15.Enabled = True
            ToolStripMenuItem16.Enabled = True
            ToolStripMenuItem17.Enabled = True
        Else
            ToolStripMenuItem15.Enabled = False
            ToolStripMenuItem16.Enabled = False
            ToolStripMenuItem17.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same GintFileSuccess gate for all six summary commands.
    ''' </summary>
    Private Sub SummaryMenu_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles SummaryMenu.DropDownOpening
        If GintFileSuccess = 1 Then
            ToolStripMenuItem20.Enabled = True
            ToolStripMenuItem21.Enabled = True
            ToolStripMenuItem22.Enabled = True
            ToolStripMenuItem23.Enabled = True
            ToolStripMenuItem24.Enabled = True
            ToolStripMenuItem25.Enabled = True
        Else
            ToolStripMenuItem20.Enabled = False
            ToolStripMenuItem21.Enabled = False
            ToolStripMenuItem22.Enabled = False
            ToolStripMenuItem23.Enabled = False
            ToolStripMenuItem24.Enabled = False
            ToolStripMenuItem25.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Turns off image scaling on every Window menu item each time the menu opens, including items
    ''' added since it last opened.
    ''' </summary>
    Private Sub window_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles window.DropDownOpening
        If sender.DropDownItems IsNot Nothing Then
            For Each item As ToolStripItem In sender.DropDownItems
                item.ImageScaling = ToolStripItemImageScaling.None
            Next item
        End If
    End Sub
    ''' <summary>
    ''' Reloads the base times from the registry and initializes GDateTimeKihon before a new dialog
    ''' is built each time. wkKihonTime gets at least nine slots, or gintDMAX + 1 when gintDMAX
    ''' exceeds 8.
    ''' </summary>
    Private Sub TSMenuKihonDateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuKihonDateTime.Click
        GetRegTimes()
        InitDateTimeKihon()
        Dim kihonForm As New FrmKihonDateTime
        ReDim kihonForm.wkKihonTime(8)
        If gintDMAX > 8 Then ReDim kihonForm.wkKihonTime(gintDMAX)
        ' wkREFTime receives the GDateTimeKihon array reference itself, while wkKihonTime below
        ' receives the Clone result of each element.
        kihonForm.wkREFTime = GDateTimeKihon
        kihonForm.wkInt_Youbi = 8
        kihonForm.wkInt_CLass = 0
        For index As Integer = 0 To GDateTimeKihon.Length - 1
            kihonForm.wkKihonTime(index) = GDateTimeKihon(index).Clone
        Next index
        kihonForm.ShowDialog(Me)
    End Sub
End Class
