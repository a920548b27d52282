' Startup code and shared state for the timetable program. Main reads processor data through WMI,
' measures the default font and checks registration. It then starts subInitTBL on a second thread
' while it loads bitmap resources and reads options, and opens a data file named on the command
' line. After that it shows or hides menus by user count. SetREPandTena, called once a file has
' loaded, switches the main window to data mode and opens the report or test window. subGuideMES
' cycles through guide messages, CountTjikan tallies per-teacher slots into Tjikan, and the two
' Update routines repaint open child windows.
Imports System.IO
Imports System.Threading
Imports System.Security.Cryptography
Imports System
Imports System.Management
Imports Microsoft.Win32

Partial Module MainAndSub
    Public VokFlg As Boolean = True
    Public ForceCloseAll As Boolean = False
    ''' <summary>
    ''' Shows the next guide message in a cycle from 1 to gintGuideFLG, kept in gintGuideNum; with
    ''' gintGuideFLG at 0 nothing is shown. For example, with gintGuideFLG = 3, a gintGuideNum of 1
    ''' becomes 2 and a gintGuideNum of 3 wraps to 1.
    ''' </summary>
    Sub subGuideMES()
        Dim strText As String
        If gintGuideFLG = 0 Then
            Exit Sub
        End If
        strText = "ガイドメッセージ"
        ' The wrap back to 1 makes each call after the last message start the chain again.
        If gintGuideFLG = gintGuideNum Then
            gintGuideNum = 1
        Else
            gintGuideNum = gintGuideNum + 1
        End If
        ' An empty entry shows only a fixed prompt and leaves gintGuideFLG as it is, so the next
        ' call moves on to the following entry.
        If gstrGuideMES(gintGuideNum) = "" Then
            MessageBox.Show(mdi2020.Instance, "情報表示を確認して下さい", strText)
        Else
            ' While messages remain after this one, the title marks the message as continued, and
            ' OK moves straight on by calling this routine again.
            If gintGuideFLG > gintGuideNum And gstrGuideMES(gintGuideNum) <> "" Then
                strText = "ガイドメッセージ(続きあり)"
                If MessageBox.Show(mdi2020.Instance, gstrGuideMES(gintGuideNum) & vbCr & vbCr & _
                    "ガイドメッセージが不要な場合は、[設定と表示]-[オプション]-[表示＆その他オプション］で、「初心者用ガイドメッセージを表示する」のチェックを外します", strText) = DialogResult.OK Then
                    subGuideMES()
                End If
            Else
                MessageBox.Show(mdi2020.Instance, gstrGuideMES(gintGuideNum) & vbCr & vbCr & _
                    "ガイドメッセージが不要な場合は、[設定と表示]-[オプション]-[表示＆その他オプション］で、「初心者用ガイドメッセージを表示する」のチェックを外します", strText)
                ' After the last message of the chain the flag is cleared, so later calls return
                ' at once until gintGuideFLG is set again.
                gintGuideFLG = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' A value of 1 makes Main hide and disable a set of menus and open frmKidou instead of
    ''' frmKidouSP.
    ''' </summary>
    Public gintUsers As Integer
    Public gstrUserID As String
    Public GStrUSERLicence As String
    Public gstrUserName As String
    Public gstrUserCName As String

    Public TranTBL() As Integer
    Public Lslist() As Integer

    Public gstrCSVReg As String
    Public gstrPrtReg As String
    Public gstrLastFile As String

    ''' <summary>
    ''' Counts, for each teacher, the day and hour slots that fintLjikanT classifies with codes 1 to
    ''' 4, into Tjikan(teacher, 0..2). Code 1 always counts toward columns 1 and 0. Code 2 counts
    ''' toward column 2 only when gintLCNT is 0, code 3 toward column 1 only when gintLSPCNT is 0,
    ''' and code 4 only when both are 0. Other codes are skipped. Example: two code-1 slots and one
    ''' code-2 slot with gintLCNT = 1 give (TT,1) = 2, (TT,2) = 0 and (TT,0) = 2.
    ''' </summary>
    Public Sub CountTjikan()
        Try
            ' The ReDim comes before the guard, so the table is rebuilt with zeros even when there
            ' is nothing to count. Row 0 is never filled, because teachers are counted from 1.
            ReDim Tjikan(gintTeach + 1, 2)     '0-全時間,1-講師数,2-扱い講師数
            Dim Tc As Integer, TT As Integer, DD As Integer
            Dim Con As Integer
            If gintTeach <= 0 Or gintDay <= 0 Or gintHour <= 0 Then
                Exit Sub
            End If
            For TT = 1 To gintTeach
                For DD = 1 To gintDay
                    For Tc = 1 To gintHour
                        Con = fintLjikanT(InTeach2020(TT).DDHH(DD)(Tc), TT)
                        Select Case Con
                        Case 1
                            Tjikan(TT, 1) = Tjikan(TT, 1) + 1
                            Tjikan(TT, 0) = Tjikan(TT, 0) + 1
                        Case 2
                            If gintLCNT = 0 Then
                                Tjikan(TT, 2) = Tjikan(TT, 2) + 1
                                Tjikan(TT, 0) = Tjikan(TT, 0) + 1
                            End If
                        Case 3
                            If gintLSPCNT = 0 Then
                                Tjikan(TT, 1) = Tjikan(TT, 1) + 1
                                Tjikan(TT, 0) = Tjikan(TT, 0) + 1
                            End If
                        Case 4
                            If gintLCNT = 0 AndAlso gintLSPCNT = 0 Then
                                Tjikan(TT, 2) = Tjikan(TT, 2) + 1
                                Tjikan(TT, 0) = Tjikan(TT, 0) + 1
                            End If
                        End Select
                    Next
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The children are late-bound Objects. frmTeachJA is repainted through its shared Instance
    ''' with the child passed in, while frmTeachJS is repainted by calling the method on the child
    ''' itself.
    ''' </summary>
    Public Sub UpdateTJAJS()
        Dim frmitem As Object
        For Each frmitem In mdi2020.Instance.MdiChildren
            If frmitem.Name = "frmTeachJA" Then
                frmTeachJA.Instance.frmTeachJA_Paint(frmitem)
            ElseIf frmitem.Name = "frmTeachJS" Then
                frmitem.frmTeachJS_Paint(frmitem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does for class windows what UpdateTJAJS does for teacher windows, matching the children by
    ''' the Name property.
    ''' </summary>
    Public Sub updateCJAJS()
        Dim frmitem As Object
        For Each frmitem In mdi2020.Instance.MdiChildren
            If frmitem.Name = "frmClassJA" Then
                frmClassJA.Instance.frmClassJA_Paint(frmitem)
            ElseIf frmitem.Name = "frmClassJS" Then
                frmitem.frmClassJS_Paint(frmitem)
            End If
        Next
    End Sub
    Public gintSTANI As Integer       '先生の単位  0:コマ数        1:時間数・講師名
    Public gstrSNAME As String        '先生名（単数）
    Public gstrSNAME1 As String        '先生名（複数）
    Public gstrSNAME2 As String        '先生名（全部）
    Public gintSansyo As Integer      '選択した先生名を出力する際に、先頭に"「"を入れるためのスイッチ
    Public gintSNameSS As Integer     '0=なし 1=「A　先生名」の前のスペースあり
    Public gintSNameSFlg As Integer   'フラグ  0=フラグOFF   1=フラグON
    Public gintSNameNFlg As Integer   'フラグ  0=フラグOFF   1=フラグON

    '=======ティームティーチング===========
    Public gintJTANI As Integer       '　単位　0:コマ数,1:時間数・講師名
    Public gstrSJNAME As String      '主教員の名前
    Public gintJNameJJ As Integer     '0=なし 1=「B　先生名」の間にスペース１つ開ける
    Public gintJNameSFlg As Integer   'ティームティーチング名表記用のフラグフラグ  0=フラグOFF   1=フラグON
    Public gintJNameNFlg As Integer
    '=======複数科時 単位===========
    Public gintKTANI() As Integer       '　単位　0:コマ数,1:時間数・講師名
    Public gstrKJNAME As String      '主教員の名前
    Public gintKNameJJ As Integer     '0=なし 1=「B　先生名」の間にスペース１つ開ける
    Public gintKNameSFlg As Integer   'ティームティーチング名表記用のフラグフラグ  0=フラグOFF   1=フラグON
    Public gintKNameNFlg As Integer

    '====部分表示ﾌﾗｸﾞ====
    Public gintDisp2 As Integer       '1：生徒 2:教室 3:先生

    Public Sub Main()
        ' If this directory exists, the current drive and directory are switched to it later in
        ' Main; if the switch fails, the error is ignored.
        gstrAplPath = "Z:ﾁﾆ\"
        GIntCPUCores = Environment.ProcessorCount
        Dim strArg As String
        Dim i As Integer
        Dim thInit As Thread
        Dim searcher As ManagementObjectSearcher
        Dim mo As ManagementBaseObject
        Try
            ' When there are several processors, each result overwrites the last, so the value of
            ' the final one is kept.
            searcher = New ManagementObjectSearcher("select MaxClockSpeed from Win32_Processor")
            For Each mo In searcher.Get()
                GIntCPUFRQ = CLng(mo("MaxClockSpeed"))
            Next
            searcher = New ManagementObjectSearcher("select NumberOfCores from Win32_Processor")
            For Each moCore As ManagementBaseObject In searcher.Get()
                GIntRealCPUCores = CInt(moCore("NumberOfCores"))
            Next
        Catch ex As Exception
            ' This fallback covers a failure of either query. It uses the logical processor count,
            ' which can be higher than the number of physical cores.
            GIntRealCPUCores = Environment.ProcessorCount
        End Try
        ' The ratio scales drawing to a 12-pixel font line, as drawn (under Mono a line of Latin and
        ' Japanese text is taller than Font.Height). For example, a line height of 16 gives 0.75.
        GSngSysFntHRatio = 12.0F / TextRenderer.MeasureText("0あ", SystemFonts.DefaultFont).Height
        gintResolution = Screen.PrimaryScreen.Bounds.Width
        ' A failed registration check shows the error and ends the process through End, before any
        ' thread or window is started.
        If fiRegCheck() = 0 Then
            MessageBox.Show(mdi2020.Instance, "ユーザー登録が正しく行われていません。再度ｾｯﾄｱｯﾌﾟを行ってください。", "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End
        End If
        ' subInitTBL runs alongside the resource loading and file opening below, and Main does not
        ' wait for it to finish.
        thInit = New Thread(AddressOf subInitTBL)
        thInit.Start()
        ' Loads the resources New_Mark_0 to New_Mark_63; ResourceManager.GetObject returns Nothing
        ' for a missing name, so that slot stays Nothing.
        For i = 0 To 63
            ClsO(i) = CType(My.Resources.ResourceManager.GetObject("New_Mark_" & i.ToString()), Bitmap)
        Next
        ' Resource names count from 1 while the arrays count from 0, so SinG(0) holds i2000m1 and
        ' SinK(7) holds i2000n8.
        For i = 0 To 7
            SinG(i) = CType(My.Resources.ResourceManager.GetObject("i2000m" & (i + 1).ToString()), Bitmap)
            SinK(i) = CType(My.Resources.ResourceManager.GetObject("i2000n" & (i + 1).ToString()), Bitmap)
        Next
        PictIcnDrg = New Cursor(My.Resources._2003point2.Handle)
        PictIcnMou = Cursors.Default
        Try
            TENAOSI.RefreshTenatblV_Shitei()
            TENAOSI.TenaAflg = 0
            ' GetSetting returns the default "0" when the key is absent from the registry, so a
            ' first run reads both guide options as 0.
            gintGuideMSG = CShort(GetSetting("ideaAI2026T", "OPTION", "GUIDEMSG", CStr(0)))
            gintGuideMSGB = CShort(GetSetting("ideaAI2026T", "OPTION", "GUIDEMSGB", CStr(0)))
            Dim strArgs() As String
            Try
                If Directory.Exists(gstrAplPath) Then
                    ChDrive(gstrAplPath)
                    ChDir(gstrAplPath)
                End If
            Catch ex2 As Exception
            End Try
            prin.GBolPrinter = True
            TeianYSize = 0
            JyugyoYSize = 0
            SentakYSize = 0
            strArgs = Environment.GetCommandLineArgs()
            ' Only the first command-line argument is used, taken as a data file path.
            If strArgs IsNot Nothing AndAlso strArgs.Length > 1 AndAlso strArgs(1) IsNot Nothing AndAlso strArgs(1) <> "" Then
                strArg = Trim(strArgs(1).Replace("""", "").Trim())
                If Left(strArg, 1) = """" Then Mid(strArg, 1, 1) = " "
                If Right(strArg, 1) = """" Then strArg = Left(strArg, Len(strArg) - 1)
                strArg = Trim(strArg)
                ' A path that does not name an existing file is ignored, and startup goes on
                ' without data.
                If basCommon.FileExists(strArg) Then
                    SeparatePathAndFile(Trim(strArg), gstrDataPathName, gstrDataFileName)
                    gstrDESTPATH = Trim(strArg)
                    ' The extension test ignores case, so "X.IDE" and "x.idex" both use the
                    ' current reader; every other ending goes to the older reader.
                    If LCase(Right(Trim(gstrDataFileName), 3)) = "ide" OrElse LCase(Right(Trim(gstrDataFileName), 4)) = "idex" Then
                        ' A return value of 0 means the load succeeded; any other value is treated
                        ' as a failure.
                        If fileinout.funGetIdeFile(gstrDESTPATH) = 0 Then
                            mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                            subPutRecentFiles(gstrDataPathName & gstrDataFileName)
                        Else
                            mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName & "（エラー）"
                            gstrDESTPATH = ""
                            ' On failure the mode is reset and the menus are rebuilt. Main then
                            ' returns, so the menu visibility below is not set and no startup
                            ' window is shown.
                            gintModeFLG = 0
                            subMenuSET()
                            Exit Sub
                        End If
                    Else
                        If fileinout.subGetiddFILE(gstrDESTPATH, "HCLTSJ") = 0 Then
                            ' The ending becomes ".ide": "name.idd" and "name.xyz" become "name.ide".
                            ' A later save then writes the new format.
                            gstrDataFileName = Path.ChangeExtension(gstrDataFileName, "ide")
                            mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
                            MessageBox.Show(mdi2020.Instance, "このデータを新たに保存する際には、新しいファイル形式で保存されます。", "確認")
                        Else
                            ' A damaged file is named as a failed .ide load is, and no data file is kept.
                            mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName & "（エラー）"
                            gstrDESTPATH = ""
                        End If
                        ' The update flag is set after either outcome of the older reader.
                        gintUpdateFlg = 1
                    End If
                    ' An emptied path marks a failed load, so the file name is cleared too; only a
                    ' loaded file goes on to SetREPandTena.
                    If gstrDESTPATH = "" Then
                        gstrDataFileName = ""
                    Else
                        SetREPandTena()
                    End If
                End If
            End If
            ' An empty file name gives 0 here. A name containing the backup name forces Save As at
            ' once, so the backup itself is not overwritten later.
            If InStr(gstrDataFileName, "自動バックアップ.ide") <> 0 Then
                MessageBox.Show(mdi2020.Instance, "自動バックアップファイルを開きました。名前を変えて保存して下さい", "保存して下さい", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                mdi2020.Instance.menuSaveAs_Click(mdi2020.Instance, New EventArgs())
            End If
            prin.subGetReg(0)
            ' A user count of 1 both hides and disables the listed menu items; any other count
            ' shows and enables them.
            If gintUsers = 1 Then
                mdi2020.Instance.menuOptionSP.Visible = False
                mdi2020.Instance.menuSjyugyoA.Visible = False
                mdi2020.Instance.menuShiteiITIRAN.Visible = False
                mdi2020.Instance.menuShiteiNo1.Visible = False
                mdi2020.Instance.menuShiteiNo2.Visible = False
                mdi2020.Instance.menuShiteiNo3.Visible = False
                mdi2020.Instance.menuShiteiNo4.Visible = False
                mdi2020.Instance.menuShiteiITIRAN.Enabled = False
                mdi2020.Instance.menuShiteiNo1.Enabled = False
                mdi2020.Instance.menuShiteiNo2.Enabled = False
                mdi2020.Instance.menuShiteiNo3.Enabled = False
                mdi2020.Instance.menuShiteiNo4.Enabled = False
                mdi2020.Instance.menuHAZUSHIDH.Visible = False
                mdi2020.Instance.pop1Kakikae.Visible = False
                mdi2020.Instance.pop2Kakikae.Visible = False
                mdi2020.Instance.menuKantanG.Visible = False
                mdi2020.Instance.pop2komaDel.Visible = False
                mdi2020.Instance.Pop1komaDel.Visible = False
                mdi2020.Instance.Pop1komaAdd.Visible = False
                mdi2020.Instance.Pop2komaAdd.Visible = False
                mdi2020.Instance.menuJSJs.Visible = False
                mdi2020.Instance.ToolsTohgoh.Visible = False
                mdi2020.Instance.MenuHanZen.Visible = False
                mdi2020.Instance.pop1HuriSeigen.Visible = False
                mdi2020.Instance.pop1HuriSeigenK.Visible = False
            Else
                mdi2020.Instance.menuOptionSP.Visible = True
                mdi2020.Instance.menuSjyugyoA.Visible = True
                mdi2020.Instance.menuShiteiITIRAN.Visible = True
                mdi2020.Instance.menuShiteiNo1.Visible = True
                mdi2020.Instance.menuShiteiNo2.Visible = True
                mdi2020.Instance.menuShiteiNo3.Visible = True
                mdi2020.Instance.menuShiteiNo4.Visible = True
                mdi2020.Instance.menuShiteiITIRAN.Enabled = True
                mdi2020.Instance.menuShiteiNo1.Enabled = True
                mdi2020.Instance.menuShiteiNo2.Enabled = True
                mdi2020.Instance.menuShiteiNo3.Enabled = True
                mdi2020.Instance.menuShiteiNo4.Enabled = True
                mdi2020.Instance.menuHAZUSHIDH.Visible = True
                mdi2020.Instance.pop1Kakikae.Visible = True
                mdi2020.Instance.pop2Kakikae.Visible = True
                mdi2020.Instance.menuKantanG.Visible = True
                mdi2020.Instance.pop2komaDel.Visible = True
                mdi2020.Instance.Pop1komaDel.Visible = True
                mdi2020.Instance.Pop1komaAdd.Visible = True
                mdi2020.Instance.Pop2komaAdd.Visible = True
                mdi2020.Instance.menuJSJs.Visible = True
                mdi2020.Instance.ToolsTohgoh.Visible = True
                mdi2020.Instance.MenuHanZen.Visible = True
                mdi2020.Instance.pop1HuriSeigen.Visible = True
                mdi2020.Instance.pop1HuriSeigenK.Visible = True
            End If
            mdi2020.Instance.Visible = True
            ' The startup window opens only when no file argument was given, that is, when the
            ' command line is empty or is the executable path once quotes are removed. For
            ' example, a quoted exe path alone passes this test, but the same path followed by
            ' "data.ide" does not.
            If Trim(Environment.CommandLine) = "" OrElse Environment.CommandLine.Replace("""", "").Trim() = Application.ExecutablePath Then
                If gintUsers = 1 Then
                    frmKidou.Instance.Show(mdi2020.Instance)
                Else
                    frmKidouSP.Instance.Show(mdi2020.Instance)
                End If
            End If
        Catch ex3 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Called after a data file has loaded. It puts the main window in mode 2, rebuilds the menus
    ''' and sets the title. If GintFileState is 1 it opens the auto report window, otherwise it
    ''' opens the test window.
    ''' </summary>
    Public Sub SetREPandTena()
        gintModeFLG = 2
        subMenuSET()
        mdi2020.Instance.Text = "イデアのＡＩ時間割 2026 Pro 体験版　" & gstrDataFileName
        If GintFileState = 1 Then
            frmAutoReport.Instance.Enabled = True
            frmAutoReport.Instance.Show()
            frmAutoReport.Instance.frmAutoReport_Paint(frmAutoReport.Instance)
            ' The comparison yields True, which becomes -1 if gintAIRENDO is an integer, and And
            ' works bit by bit, so any nonzero gintAIRENDO passes. For example, gintJyugyo = 3 and
            ' gintSJyugyo = 0 give True, and -1 And 2 is 2, so the window opens.
            If (gintJyugyo + gintSJyugyo > 0) And gintAIRENDO Then
                frmTenall2.Instance.Show()
                frmTenall2.Instance.WindowState = FormWindowState.Normal
                frmTenall2.Instance.Enabled = True
            End If
        Else
            JKantan.Set_tNen()
            frmTestV.Instance.Show()
        End If
    End Sub
End Module
