' Holds the shared state used by the yearly-file and printing screens, plus routines that load and
' save timing, input and print settings under the "CALENDAR" and "Print" registry sections. Main
' sets the font ratio and application path. It then calls initWrk to size the working arrays and
' GetRegTimes to fill the lesson-timing fields, in that order. NboolOpenReadFile gets a path from
' NstrGetPathName, shows frmMsg, passes the file to subGetNewNFile, and renames a plan file to the
' result extension. CDLinsatuN runs one print routine chosen by gintPrnBANGO, then shows
' frmSenPrn1.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Partial Module basFileN
    Public gstrJikanFile As String = ""
    Public gintCalender As Short
    Public indexJyuDilgCls1 As Short
    Public gintNENDO As Short
    Public gintcmbNenGetu As Short
    Public gintObiflg As Short
    Public GintNoDoyoubi As Short
    Public strOBIflg As String
    Public obiMAX As Short
    Public gstrNDestName As String = ""
    Public gstrNComent As String = ""
    ''' <summary>
    ''' Declared with upper bound 12, so each of these arrays has 13 slots (0 to 12); initWrk clears
    ''' all 13 entries of gstrNENGETU.
    ''' </summary>
    Public gintNEN(12) As Short
    Public gintGETU(12) As Short
    Public gstrNENGETU(12) As String
    Public gintKeisan(12) As Short
    Public PeriodStart As String = ""
    Public PeriodStartDay As String = ""
    Public PeriodEnd As String = ""
    Public PeriodEndDay As String = ""
    ''' <summary>
    ''' Upper bound 12 gives 13 entries, indexed 0 to 12.
    ''' </summary>
    Public MonthDays(12) As Short
    Public gstrInST As String = ""
    Public gstrInSTD As String = ""
    Public gstrInED As String = ""
    Public gstrInEDD As String = ""
    Public gstrTitles As String = ""

    Public gintTPflg(3) As Short
    Public gintCPflg(3) As Short

    ''' <summary>
    ''' Upper bound 96 gives 97 entries, indexed 0 to 96.
    ''' </summary>
    Public gintobiNum(96) As Short
    Public gintNumobi(96) As Short
    Public JikanSu(2) As Short

    Public Sub InitTimeSpanKyukei()

    End Sub

    ''' <summary>
    ''' Gives GDateTimeKihon at least 8 rows (0 to 7), or gintDMAX+1 rows when gintDMAX is larger.
    ''' Each row and GTimeSpanBetweenAR get gintHMAX+1 entries. Example: gintDMAX=5, gintHMAX=6
    ''' gives 8 rows of 7 entries. Array.Resize keeps existing values, so times already stored
    ''' survive a regrow. If either maximum is negative, nothing is resized.
    ''' </summary>
    Public Sub InitDateTimeKihon()
        Dim kihon As Boolean
        Dim LoopCount As Integer, LoopCount2 As Integer
        If gintDMAX >= 0 AndAlso gintHMAX >= 0 Then
            If gintDMAX > 7 Then
                Array.Resize(GDateTimeKihon, gintDMAX + 1)
            Else
                Array.Resize(GDateTimeKihon, 7 + 1)
            End If
            Array.Resize(GTimeSpanBetweenAR, gintHMAX + 1)
            ' New slots added by Array.Resize hold TimeSpan.Zero. So kihon starts True when slot 0
            ' is zero minutes.
            kihon = (GTimeSpanBetweenAR(0) = TimeSpan.FromMinutes(0))

            For LoopCount = 0 To GDateTimeKihon.Length - 1
                ' Array.Resize on a row that is still Nothing creates a new array of the requested
                ' length, so the first call fills every row.
                Array.Resize(GDateTimeKihon(LoopCount), gintHMAX + 1)

                For LoopCount2 = 1 To gintHMAX
                    ' kihon stays True only while slot 0 and every slot from 1 to gintHMAX are
                    ' zero minutes.
                    If GTimeSpanBetweenAR(LoopCount2) = TimeSpan.FromMinutes(0) AndAlso kihon Then
                    Else
                        kihon = False
                    End If
                Next LoopCount2
            Next LoopCount
        End If

        InitTimeSpanKyukei()
    End Sub

    ''' <summary>
    ''' Each value is read as a string and parsed. Anything that is non-numeric or out of range is
    ''' replaced by a fallback, so the timing fields always end up within range. The outer Try
    ''' swallows any other error, and fields not yet reached keep their previous values.
    ''' </summary>
    Public Sub GetRegTimes()
        Dim hh As Integer, mm As Integer
        Dim lnch As Integer, bwtn As Integer, kihon As Integer
        Try
            ' A missing key yields the default "8", but an unparsable or out-of-range stored hour
            ' (for example "25") falls back to 9 instead.
            If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "StartTimeHH", "8"), hh) OrElse hh < 0 OrElse hh > 23 Then
                hh = 9
            End If
            If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "StartTimemm", "0"), mm) OrElse mm < 0 OrElse mm > 59 Then
                mm = 0
            End If
            Try
                ' The start time is built on today's date. Only its Hour and Minute are later
                ' written back by SaveRegTimes.
                GDateTimeStart = New Date(Now.Year, Now.Month, Now.Day, hh, mm, 0)
            Catch ex As Exception

            End Try
            ' Minutes are limited to 0 to 1400. For example, a stored "1500" becomes 60, and "abc"
            ' also becomes 60.
            If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "LunchTime", "60"), lnch) OrElse lnch < 0 OrElse lnch > 1400 Then
                lnch = 60
            End If
            Try
                GTimeSpanLunch = TimeSpan.FromMinutes(lnch)
            Catch ex As Exception

            End Try
            If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "BetweenTime", "10"), bwtn) OrElse bwtn < 0 OrElse bwtn > 1400 Then
                bwtn = 10
            End If
            Try
                GTimeSpanBetween = TimeSpan.FromMinutes(bwtn)
            Catch ex As Exception

            End Try
            ' No range check is applied here, so any integer is accepted. Only text that does not
            ' parse becomes 0.
            If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "BetweenSpanType", "0"), GIntSpanBetweenType) Then
                GIntSpanBetweenType = 0
            End If
            If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "KihonJT", "50"), kihon) OrElse kihon < 0 OrElse kihon > 1400 Then
                kihon = 50
            End If
            Try
                GTimeSpanKihonJugyoTime = TimeSpan.FromMinutes(kihon)
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub

    Friend GDateTimeStart As Date

    Friend GTimeSpanKihonJugyoTime As TimeSpan
    Friend GTimeSpanLunch As TimeSpan
    Friend GTimeSpanBetween As TimeSpan
    Friend GIntSpanBetweenType As Integer

    ''' <summary>
    ''' Jagged array. Its row count comes from gintDMAX and its row length from gintHMAX, both set
    ''' in InitDateTimeKihon.
    ''' </summary>
    Friend GDateTimeKihon()() As FromToDateTime
    Friend GTimeSpanBetweenAR() As TimeSpan

    ''' <summary>
    ''' Writes the same six keys that GetRegTimes reads, so saved values come back on the next read.
    ''' TotalMinutes is a Double, so a whole number of minutes such as 90 is written as "90".
    ''' </summary>
    Public Sub SaveRegTimes()
        Try
            SaveSetting(gconstCyviBexRegName, "CALENDAR", "StartTimeHH", CStr(GDateTimeStart.Hour))
            SaveSetting(gconstCyviBexRegName, "CALENDAR", "StartTimemm", CStr(GDateTimeStart.Minute))
            SaveSetting(gconstCyviBexRegName, "CALENDAR", "LunchTime", CStr(GTimeSpanLunch.TotalMinutes))
            SaveSetting(gconstCyviBexRegName, "CALENDAR", "BetweenTime", CStr(GTimeSpanBetween.TotalMinutes))
            SaveSetting(gconstCyviBexRegName, "CALENDAR", "BetweenSpanType", CStr(GIntSpanBetweenType))
            SaveSetting(gconstCyviBexRegName, "CALENDAR", "KihonJT", CStr(GTimeSpanKihonJugyoTime.TotalMinutes))
        Catch ex As Exception

        End Try
    End Sub

    Public GintInputType As Integer

    ''' <summary>
    ''' Negative values are reset to 0. There is no upper limit.
    ''' </summary>
    Public Sub GetRegJisseki()
        If Not Integer.TryParse(GetSetting(gconstCyviBexRegName, "CALENDAR", "InputType", "0"), GintInputType) OrElse GintInputType < 0 Then
            GintInputType = 0
        End If
    End Sub

    ''' <summary>
    ''' Also stores gintObiflg under the "Print" section and the two day flags. Unlike SaveRegTimes
    ''' there is no Try, so a registry error reaches the caller.
    ''' </summary>
    Public Sub SaveRegJisseki()
        SaveSetting(gconstCyviBexRegName, "CALENDAR", "InputType", CStr(GintInputType))
        SaveSetting(gconstCyviBexRegName, "Print", "Obiflg", CStr(gintObiflg))
        SaveSetting(gconstCyviBexRegName, "CALENDAR", "NoDoyoubi", CStr(GintNoDoyoubi))
        SaveSetting(gconstCyviBexRegName, "CALENDAR", "NOJPNHOLIDAY", CStr(GintNoJPNHoliday))
    End Sub

    ''' <summary>
    ''' Forms are matched by their Name string, not by type. Every other open form is hidden rather
    ''' than closed, so its contents stay in memory and it can be shown again.
    ''' </summary>
    Public Sub NsubUNLoadAll()
        Dim frmForm As Form
        Dim intForm As Short
        For intForm = 0 To System.Windows.Forms.Application.OpenForms.Count - 1
            frmForm = System.Windows.Forms.Application.OpenForms.Item(intForm)
            If frmForm.Name <> "fmdiSt" And frmForm.Name <> "fmdiNenkan" And frmForm.Name <> "frmReport" Then
                frmForm.Hide()
            End If
        Next intForm
    End Sub
    Public gintFileflg As Short
    Public gintSenflg As Short
    Public gintTateFlg As Short

    Public gintLetters As Short
    'オプション設定用（シートの生成と初期設定時使用）
    Public ClassCount As Short
    Public strCname() As String
    Public strCNUM() As Short

    Public intRNMAX As Short
    Public strRname() As String
    Public strRNUM() As Short

    'オプション設定用（シートの生成と初期設定時使用）
    Public LessonColumnMax As Short
    Public strLname() As String
    Public strLNUM() As Short

    Public fBakFontSize As Single

    Public GIntPrint_Hun_or_Jisuu As Integer
    Public GIntPrint_Tan_Hun_or_Percent As Integer
    Public GIntPrint_Tan_NumUD As Integer
    Public GIntPrint_DivideBy As Integer

    'オプション設定用（シートの生成と初期設定時使用）
    Public TeacherCount As Short
    Public strTname() As String
    Public strTNUM() As Short
    Public strSLNUM() As Short
    'オプション設定用（シートの生成と初期設定時使用）
    Public strSRNUM() As Short
    'オプション設定用（シートの生成と初期設定時使用）
    Public strSTNUM() As Short

    ''' <summary>
    ''' Two-dimensional with bounds 12 and 8, giving 13 by 9 strings.
    ''' </summary>
    Public gstrOptCls(12, 8) As String


    ''' <summary>
    ''' intSEL 2 opens a yearly result or plan file, 1 opens a timetable file, and 11 asks for a
    ''' save name with an overwrite prompt. The chosen name is copied into the other dialog so both
    ''' stay in step. FileName is cleared before each dialog is shown, so Cancel returns "". Any
    ''' other intSEL leaves the result as Nothing, which VB string comparison treats as equal to "".
    ''' </summary>
    Public Function NstrGetPathName(ByRef intSEL As Short) As String

        Select Case intSEL
            Case 2
                fmdiSt.cdlgMdiOpen.Title = "年間実績ファイル(*.idjx *.idj)または、年間計画ﾌｧｲﾙ(*.idn)を指定"
                fmdiSt.cdlgMdiSave.Title = "年間実績ファイル(*.idjx *.idj)または、年間計画ﾌｧｲﾙ(*.idn)を指定"
                fmdiSt.cdlgMdiOpen.FileName = ""
                fmdiSt.cdlgMdiSave.FileName = ""
                fmdiSt.cdlgMdiOpen.DefaultExt = ".idjx"
                fmdiSt.cdlgMdiSave.DefaultExt = ".idjx"
                fmdiSt.cdlgMdiOpen.Filter = "年間実績データ (*.idjx)|*.idjx|年間実績データ (*.idj)|*.idj|年間計画データ (*.idn)|*.idn|すべてのファイル (*.*)|*.*"
                fmdiSt.cdlgMdiSave.Filter = "年間実績データ (*.idjx)|*.idjx|年間実績データ (*.idj)|*.idj|年間計画データ (*.idn)|*.idn|すべてのファイル (*.*)|*.*"
                fmdiSt.cdlgMdiOpen.CheckFileExists = True
                fmdiSt.cdlgMdiOpen.CheckPathExists = True
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                ' The error handler is armed only here, so only errors from showing the dialog
                ' onward jump to ErrorHandler and return "".
                On Error GoTo ErrorHandler
                fmdiSt.cdlgMdiOpen.ShowDialog(fmdiNenkan)
                fmdiSt.cdlgMdiSave.FileName = fmdiSt.cdlgMdiOpen.FileName
                NstrGetPathName = fmdiSt.cdlgMdiOpen.FileName
            Case 1
                fmdiSt.cdlgMdiOpen.Title = "時間割データファイルを指定してください"
                fmdiSt.cdlgMdiSave.Title = "時間割データファイルを指定してください"
                fmdiSt.cdlgMdiOpen.FileName = ""
                fmdiSt.cdlgMdiSave.FileName = ""
                fmdiSt.cdlgMdiOpen.DefaultExt = ".ide"
                fmdiSt.cdlgMdiSave.DefaultExt = ".ide"
                fmdiSt.cdlgMdiOpen.Filter = "時間割データ (*.idex;*.ide)|*.idex;*.ide|時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
                fmdiSt.cdlgMdiSave.Filter = "時間割データ (*.idex;*.ide)|*.idex;*.ide|時間割データ (*.idex)|*.idex|時間割データ (*.ide)|*.ide|時間割データ (*.idd)|*.idd"
                fmdiSt.cdlgMdiOpen.CheckFileExists = True
                fmdiSt.cdlgMdiOpen.CheckPathExists = True
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                On Error GoTo ErrorHandler
                fmdiSt.cdlgMdiOpen.ShowDialog(fmdiNenkan)
                fmdiSt.cdlgMdiSave.FileName = fmdiSt.cdlgMdiOpen.FileName
                NstrGetPathName = fmdiSt.cdlgMdiOpen.FileName
            Case 11
                fmdiSt.cdlgMdiOpen.Title = "保存先の年間実績ファイル名を指定（入力）"
                fmdiSt.cdlgMdiSave.Title = "保存先の年間実績ファイル名を指定（入力）"
                fmdiSt.cdlgMdiOpen.FileName = ""
                fmdiSt.cdlgMdiSave.FileName = ""
                fmdiSt.cdlgMdiOpen.DefaultExt = ".idjx"
                fmdiSt.cdlgMdiSave.DefaultExt = ".idjx"
                fmdiSt.cdlgMdiOpen.Filter = "年間実績データ (*.idjx)|*.idjx|年間実績データ (*.idj)|*.idj"
                fmdiSt.cdlgMdiSave.Filter = "年間実績データ (*.idjx)|*.idjx|年間実績データ (*.idj)|*.idj"
                fmdiSt.cdlgMdiOpen.CheckFileExists = False
                fmdiSt.cdlgMdiOpen.CheckPathExists = False
                fmdiSt.cdlgMdiOpen.ShowReadOnly = False
                fmdiSt.cdlgMdiSave.OverwritePrompt = True
                On Error GoTo ErrorHandler
                fmdiSt.cdlgMdiSave.ShowDialog()
                fmdiSt.cdlgMdiOpen.FileName = fmdiSt.cdlgMdiSave.FileName
                NstrGetPathName = fmdiSt.cdlgMdiOpen.FileName
        End Select
        On Error GoTo 0
        Exit Function
ErrorHandler:
        On Error GoTo 0
        NstrGetPathName = ""
    End Function
    Private _openReadBusy As Boolean
    Private _isWriting As Boolean
    Private _putInProgress As Boolean
    Private _loadGuard As Boolean
    Private _initGuard As Boolean
    ''' <summary>
    ''' _openReadBusy makes a second call return False at once while a read is already in progress.
    ''' strSaveFN keeps the previous gstrNDestName, so cancelling or choosing a missing file
    ''' restores the old name.
    ''' </summary>
    Public Function NboolOpenReadFile() As Boolean

        'ファイル読み込み時のメイン関数

        Dim kFILE2 As Short
        Dim strSaveFN As String


        If _openReadBusy Then
            Exit Function
        Else
            _openReadBusy = True
        End If

        strSaveFN = gstrNDestName

        kFILE2 = 2
        fileout.gstrDESTPATH = NstrGetPathName(kFILE2)

        gstrNDestName = fileout.gstrDESTPATH


        ' Processes pending window messages after the dialog closes and before frmMsg is shown.
        Application.DoEvents()
        If fileout.gstrDESTPATH <> "" Then

            frmMsg.Show()
            frmMsg.Width = 298 / GSngSysFntHRatio
            frmMsg.Height = 140 / GSngSysFntHRatio

            frmMsg.lblMessage.Text = fileout.gstrDESTPATH & "を読み込み中です"

            ' FileExists returns 0 for a missing file. In that case the function reports failure
            ' and restores the old destination name.
            If basCommon.FileExists(fileout.gstrDESTPATH) = 0 Then
                NboolOpenReadFile = False
                gstrNDestName = strSaveFN
            Else
                subGetNewNFile()

                If gstrNDestName <> "" Then
                    ' Any name ending in n or N is converted, not only .idn. For example,
                    ' "plan.idn" (length 8) has its last character replaced to give "plan.idj",
                    ' then becomes "plan.idjx".
                    If Microsoft.VisualBasic.Right(gstrNDestName, 1) = "n" Or Microsoft.VisualBasic.Right(gstrNDestName, 1) = "N" Then
                        MsgBox("年間計画ファイル(.idn)を読み込みました。保存の際には年間実績ファイル(.idjx)として拡張子が変わって保存されます", MsgBoxStyle.OkOnly, "確認")
                        Dim iLast As Short
                        iLast = gstrNDestName.Length
                        Mid(gstrNDestName, iLast, 1) = "j"
                        gstrNDestName = gstrNDestName & "x"
                    End If
                End If

                SetMousePtr(gintMOUSE_DEFAULT)
                gintUpdateFlg = 0
                ' The path was non-empty at the outer check, so this branch returns False only if
                ' subGetNewNFile cleared fileout.gstrDESTPATH.
                If fileout.gstrDESTPATH = "" Then
                    NboolOpenReadFile = False
                Else
                    NboolOpenReadFile = True
                End If
            End If
        Else
            NboolOpenReadFile = False
            gstrNDestName = strSaveFN
        End If
        _openReadBusy = False

    End Function

    Public Sub Main()
        ' Form sizes are divided by this ratio, so it must be set before frmMsg is sized. For
        ' example, a line height (as drawn) of 15 gives 0.8, and a width of 298 becomes 372.5.
        GSngSysFntHRatio = 12 / TextRenderer.MeasureText("0あ", SystemFonts.DefaultFont).Height

        ' This value is read under gconstRegName, not gconstCyviBexRegName. The trailing backslash
        ' lets file names be appended directly.
        gstrAplPath = GetSetting(gconstRegName, "USER", "AplPath", CurDir())
        If Microsoft.VisualBasic.Right(gstrAplPath, 1) <> "\" Then
            gstrAplPath = gstrAplPath & "\"
        End If

        initWrk()
        ' 授業時刻の設定を読んでおく（年間ファイルの読込が SaveRegTimes で書き戻すため）
        GetRegTimes()

        ' An empty string is stored when no help name has been saved.
        GstrNameOfHelpP = GetSetting(gconstCyviBexRegName, "USER", "NameOfHelp", "")

    End Sub

    ''' <summary>
    ''' ReDim discards any previous contents. The class, lesson and teacher arrays get 601 elements
    ''' (0 to 600), and the two yearly arrays get 367 (0 to 366). Only Sentakuidd, workNenKan and
    ''' WorkNnTBL have Initialize called on every element; the other arrays keep default element
    ''' values.
    ''' </summary>
    Public Sub initWrk()
        Dim kINDEX As Short

        ReDim ClassCLTR(600)
        ReDim LessonCLTR(600)
        ReDim TeachCLTR(600)
        ReDim Sentakuidd(600)

        For kINDEX = 0 To 600
            Sentakuidd(kINDEX).Initialize()
        Next kINDEX

        ReDim workNenKan(366)
        ReDim WorkNnTBL(366)
        For kINDEX = 0 To 366
            workNenKan(kINDEX).Initialize()
            WorkNnTBL(kINDEX).Initialize()
        Next kINDEX

        For kINDEX = 0 To 12
            gstrNENGETU(kINDEX) = ""
        Next kINDEX

    End Sub

    Private CurrentX As Single
    Private CurrentY As Single
    Private HiValue As Short

    ''' <summary>
    ''' Returns True unless one of the file-output routines (cases 3, 5 or 13) returns False. An
    ''' error raised before StartPrint goes to ErrorHandler, which shows frmSenPrn1 and returns True
    ''' because the result was already set. The cancel-flag check is skipped for 3, 5 and 13. A
    ''' value that matches no case prints nothing but still shows frmSenPrn1.
    ''' </summary>
    Public Function CDLinsatuN() As Boolean
        PrinterSetNT.PRNfont = fmdiSt.cdlgMdiFont.Font


        CDLinsatuN = True

        fmdiNenkan.PrintDialog1.ShowHelp = True
        fmdiNenkan.PrintDialog1.PrinterSettings.Collate = True

        On Error GoTo ErrorHandler
        If gintPrnBANGO <> 3 And gintPrnBANGO <> 5 And gintPrnBANGO <> 13 Then
            gintPrtCancelFlg = 0
            If PrinterSetNT.GetWinPlatform() > 4 Then
            Else
            End If
            If gintPrtCancelFlg = 1 Then
                Exit Function
            End If
        End If

        GoTo StartPrint
ErrorHandler:
        On Error GoTo 0
        frmSenPrn1.Show()
        Exit Function

StartPrint:
        On Error GoTo 0
        gintDONE = 0
        gstrTAN = ""
        'メッセージ
        frmMsg.Show()
        frmMsg.Width = 298 / GSngSysFntHRatio
        frmMsg.Height = 140 / GSngSysFntHRatio
        frmMsg.lblMessage.Text = gstrPrnCapName & "です。そのままお待ち下さい。"
        ' Timer2 ticks every 1000 ms while the print routine runs.
        frmMsg.Timer2.Interval = 1000
        frmMsg.Timer2.Enabled = True

        frmMsg.picBox.Visible = True

        ' Example: with gintPrnBANGO = 2 and Print to File checked, the number becomes 3, so
        ' prnCALCLSF runs instead of prnCALCLS.
        If fmdiNenkan.PrintDialog1.PrintToFile = True And gintPrnBANGO = 2 Then
            gintPrnBANGO = 3
        End If
        Select Case gintPrnBANGO
            Case 1
                gstrTAN = "ケ月分"
                prnCALENDER(gintLetters) ' カレンダーのこまの文字数（印刷設定 Letters）
            Case 2
                gstrTAN = "　クラス"
                prnCALCLS()
            Case 3
                gstrTAN = "　クラス"
                If Not prnCALCLSF() Then
                    CDLinsatuN = False
                End If
            Case 4
                gstrTAN = "　集計一覧表"
                prnCALALLCLS()
            Case 14
                gstrTAN = "　差分一覧表"
                prnCALALLCLSDF()
            Case 5
                gstrTAN = "　集計一覧表"
                If Not prnCALALLCLSF() Then
                    CDLinsatuN = False
                End If
            Case 15
                gstrTAN = "　差分一覧表"
                prnCALALLCLSFDF()
            Case 12
                gstrTAN = "　先生　"
                prnCALTEA()
            Case 13
                gstrTAN = "　先生　"
                If Not prnCALTEAF() Then
                    CDLinsatuN = False
                End If
        End Select


        frmMsg.Hide()
        ' frmMsg is hidden first, so the message does not stay on screen after a failed file
        ' output. A failure also skips frmSenPrn1.
        If (CDLinsatuN) = False Then Exit Function

        Application.DoEvents()
        frmSenPrn1.Show()

    End Function

    ''' <summary>
    ''' Device name, paper bin and paper size are written only when set (non-empty or non-zero), so
    ''' an earlier stored value is kept. Orientation is always written, including 0. The numeric
    ''' values are converted to String implicitly under Option Strict Off.
    ''' </summary>
    Public Sub SAVEREG()
        If PrinterSetNT.gstrRDevName <> "" Then
            SaveSetting(gconstCyviBexRegName, "Print", "DevName", PrinterSetNT.gstrRDevName)
        End If

        If PrinterSetNT.gintRPaperBin <> 0 Then
            SaveSetting(gconstCyviBexRegName, "Print", "DevModeDS", PrinterSetNT.gintRPaperBin)
        End If

        If PrinterSetNT.gintRPaperSize <> 0 Then
            SaveSetting(gconstCyviBexRegName, "Print", "PaperSize", PrinterSetNT.gintRPaperSize)
        End If

        SaveSetting(gconstCyviBexRegName, "Print", "Orientation", PrinterSetNT.gintROrientation)
    End Sub

    Public ClassLessons() As ClassLessonRow
    Public ClassLessonSum As Single
    Public ClassLessonCount As Short
    Public ClassLessonPer As Single
    Public TeacherLessons() As TeacherLesson
    Public TeaJyuSUM As Integer
    Public TeaJyuNUM As Short
    Public TeaJyuPER As Short
    Public ActualRecords() As ActualRecord
    Public WorkNnTBL() As ActualRecord
    Public Nenkan() As CalendarDay
    Public workNenKan() As CalendarDay
    ''' <summary>
    ''' Two-dimensional grid of Short values. Its bounds are set elsewhere by ReDim, not here.
    ''' </summary>
    Public CalendarGrid(,) As Short
    Public ClassLessonMax As Short
    Public gintTeajyuKMAX As Short

    Public workIJigen() As Short
    Public workNenIndex As Short
    Public workDaysetcap As String

    ''' <summary>
    ''' Upper bound 7 gives eight entries.
    ''' </summary>
    Public menuMdi(7) As Short

    Public gintdetindex As Short

    Public workKOMA() As LessonSlot

    Public gintwkSMAX As Short
    Public gintwkKMAX As Short

    Public gintKekaIndex As Short
    Public gintKekaFont As Short
    Public gstrKekaYOBI As String
    Public gintKekaJIKAN As Short
    Public gintKekaBANGO As Short

    ''' <summary>
    ''' Selects the print routine in CDLinsatuN: 1 to 5 and 12 to 15 have cases. CDLinsatuN may
    ''' change 2 to 3 when printing to a file.
    ''' </summary>
    Public gintPrnBANGO As Short
    Public gintPrnOptTeach() As Short
    Public gintPrnOptClass() As Short
    Public gintPrnOptLesson() As Short
    Public gintPrnOptSentaku() As Short

    Friend GtprnSelectClass() As PrintRow
    Friend GtprnSelectTeach() As PrintRow

    Friend gintFontRatioC As Integer
    Friend gintFontRatioT As Integer

    ' 日本祝祭日 (2020/12/25 ADD)
    Friend GintNoJPNHoliday As Integer


    Public gstrPrnCapName As String
    Public gstrPrnCapSTR As String
    Public gstrRFontName As String

    Public gintRFontSize As Short
    Public gstrRFontBold As Boolean
    Public gstrRFontItalic As Boolean
    Public gstrRFontStrike As Boolean
    Public gstrRFontLine As Boolean
    Public gintRPriterTateyo As Short
    Public gintRPriterYokoyo As Short
    Public gintprnRowALL As Short
    Public GridStepX As Short
    Public GridStepY As Short

    Public gintPrnMojiNum As Short
    Public gintPageYobiSu As Short
    Public gintPageTeaSu As Short
    Public gintPageClsSu As Short

    Public gintUndoFlg As Short
    Public gstrUndoMemo As String

    Public goKOMA() As LessonSlot
    Public intgoKOMAX As Short
    Public intNOKORI As Short
    Public tryFLG As Short
    Private inkoma As Short

    ''' <summary>
    ''' Two-dimensional array of tCalAll. Its size is not fixed by this declaration.
    ''' </summary>
    Public CalALL(,) As tCalAll

    Public LessonAverages() As Single

    Dim _columnStep As Single
    Dim _rowStep As Single

End Module
