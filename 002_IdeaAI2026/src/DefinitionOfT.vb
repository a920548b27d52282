' Enforces a one-month trial. LicRegCheck runs at startup: it first calls FunTimeCheck, which
' loads a stored history of check timestamps and has FunCheckTimeContradiction look for clock
' steps back. It then validates the user ID and install date held in the VB registry settings
' under gconstRegName, falling back to an ini file, and ends the process when the trial is over.
' Last, it loads option values into globals. MDIFormTimer2, called per timer tick, repeats the
' rollback check and at a ten-minute interval counts running time toward a cap. DatesOfUZ,
' GInt10MinutesCount, InstalledDate and NokoriDate are the module state shared by these paths,
' while the save, update and activation entry points only show messages or return fixed values.
Imports IdeaAI2026
Module DefinitionOfT
    ''' <summary>
    ''' Ignores both arguments and always returns 1.
    ''' </summary>
    Friend Function LaunchActivator(ByVal openwindow As Boolean, ByVal args As String) As Integer
        Return 1
    End Function
    ''' <summary>
    ''' Only shows a message saying the product version would deactivate the license key and close
    ''' the app, then returns True.
    ''' </summary>
    Friend Function OptOutLicense() As Boolean
        MsgBox("製品版ではここでライセンスキーの利用が停止され、アプリケーションが終了します。")
        Return True
    End Function
    ''' <summary>
    ''' Treats a file whose timestamp is later than today as a sign the clock was set back. DateDiff
    ''' counts days from the file time to Today, so a file dated tomorrow gives -1. Writing the
    ''' INDATE sentinel and the trial ID before End makes LicRegCheck reject later launches too.
    ''' </summary>
    Friend Sub CheckFileDate(ByVal fpath As String)
        If DateDiff("d", FileDateTime(fpath), Today) < 0 Then
            SaveSetting(gconstRegName, "USER", "INDATE", GConstEndedLim)
            SaveSetting(gconstRegName, "USER", "ID", "体験版")
            MsgBox("体験版の試用期限を超過しています。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If
    End Sub
    ''' <summary>
    ''' Title passed to most message boxes in this module.
    ''' </summary>
    Public Const gconstProgramName As String = "イデアのＡＩ時間割 2026 Pro 体験版　"
    ''' <summary>
    ''' Application name under which every GetSetting and SaveSetting value in this module is
    ''' stored.
    ''' </summary>
    Public Const gconstRegName As String = "zenbeTo"
    ''' <summary>
    ''' Process name counted in FunTimeCheck to see whether more than one instance is running.
    ''' </summary>
    Public Const gconstProcessName As String = "ZenbeTo"
    ''' <summary>
    ''' Appended directly to a folder path in GetupDate, hence the leading backslash.
    ''' </summary>
    Private Const ConstDalFileName As String = "\ji04400.dal"
    ''' <summary>
    ''' File name of the timestamp history kept in DatesOfUZ, under the default folder.
    ''' </summary>
    Private Const ConstTCDFile As String = "current2026T.tcd"

    ''' <summary>
    ''' Install date as read in LicRegCheck; MDIFormTimer2 recomputes elapsed days from it.
    ''' </summary>
    Public InstalledDate As Date
    ''' <summary>
    ''' Check timestamps loaded by FunTimeCheck, appended to and scanned by
    ''' FunCheckTimeContradiction, and thinned by DateTimeTrim; Nothing means no history yet.
    ''' </summary>
    Public DatesOfUZ() As Date
    ''' <summary>
    ''' Whole days from the install date to today; the trial ends when this goes above 31 or below
    ''' 0.
    ''' </summary>
    Public NokoriDate As Long
    Public SysDir As String
    ''' <summary>
    ''' Counted ten-minute timer ticks, persisted under TENMNTS so the total carries across
    ''' launches.
    ''' </summary>
    Public GInt10MinutesCount As Integer
    ''' <summary>
    ''' 31 days × 24 hours × 6 ticks per hour = 4464 ten-minute ticks of running time.
    ''' </summary>
    Private Const Limitof10minutes As Integer = 31 * 24 * 6
    ''' <summary>
    ''' True only when exactly one process named gconstProcessName was found.
    ''' </summary>
    Friend GBolTimer2En As Boolean
    ''' <summary>
    ''' Sentinel written to INDATE to mark the trial as ended; an install date equal to it is
    ''' treated as expired.
    ''' </summary>
    Friend Const GConstEndedLim As String = "2025/10/1"

    ''' <summary>
    ''' Reads ai2026T.ini from the current directory as Shift-JIS, one value per line: company name,
    ''' user name, ID, install date and last day. It copies those values to the registry and returns
    ''' the two dates through the ByRef arguments.
    ''' </summary>
    Public Sub getupDates(ByRef inDate As Date, ByRef LastDAY As Date)
        Dim str As String
        Dim freg As String
        Dim dal As String
        Dim al As String()

        freg = ""
        str = "ai2026T.ini"
        On Error GoTo L1
        ' Errors go to L0, which resumes at L1 and clears the error, so a missing or unreadable
        ' ini file returns without touching the arguments.
        On Error GoTo L0
        Dim sr As New System.IO.StreamReader(str, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
        dal = sr.ReadToEnd()
        sr.Close()
        If dal <> "" AndAlso dal IsNot Nothing Then
            ' Quotes and LF are stripped and lines are split on CR, so a CRLF file gives one
            ' element per line.
            al = dal.Replace(ControlChars.Lf, "").Replace(ControlChars.Quote, "").Split(ControlChars.Cr)
        Else
            Exit Sub
        End If
        ' Five lines are needed. With fewer, the registry writes below still run, using the
        ' current globals and the dates passed in.
        If al.Length > 4 Then
            gstrUserCName = al(0)
            gstrUserName = al(1)
            gstrUserID = al(2)
            inDate = CDates(al(3))
            LastDAY = CDates(al(4))
        End If
        SaveSetting(gconstRegName, "USER", "CNAME", gstrUserCName)
        SaveSetting(gconstRegName, "USER", "NAME", gstrUserName)
        SaveSetting(gconstRegName, "USER", "ID", gstrUserID)
        ' Dates are stored as yyyy/MM/dd, the form CDates' exact-parse fallback accepts.
        SaveSetting(gconstRegName, "USER", "INDATE", Format(inDate, "yyyy/MM/dd"))
        SaveSetting(gconstRegName, "USER", "LASTDAY", Format(LastDAY, "yyyy/MM/dd"))
        Exit Sub
L0:
        Resume L1
L1:
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Parses with culture-aware CDate first. If the year comes out above 4000, it retries an
    ''' invariant exact parse as yyyy/MM/dd, then yyyy/MM/dd hh:mm:ss (12-hour hh). If both exact
    ''' parses fail the result is Date.MinValue, and if CDate throws the default Date is returned,
    ''' so callers never see an exception.
    ''' </summary>
    Friend Function CDates(ByVal target As String) As Date
        Try
            CDates = CDate(target)
            If CDates.Year > 4000 Then
                Dim newDate As System.DateTime
                If Not System.DateTime.TryParseExact(target, "yyyy/MM/dd",
                                                     System.Globalization.CultureInfo.InvariantCulture,
                                                     System.Globalization.DateTimeStyles.None, newDate) Then
                    System.DateTime.TryParseExact(target, "yyyy/MM/dd hh:mm:ss",
                                                  System.Globalization.CultureInfo.InvariantCulture,
                                                  System.Globalization.DateTimeStyles.None, newDate)
                End If
                ' Rebuilding from parts drops fractional seconds and the Kind.
                CDates = New Date(newDate.Year, newDate.Month, newDate.Day,
                                  newDate.Hour, newDate.Minute, newDate.Second)
            End If
        Catch ex As Exception
        End Try
        Return CDates
    End Function
    ''' <summary>
    ''' Returns the date on the sixth line of the .dal file in sysDir. If the file is not there, it
    ''' looks in the 32-bit system folder and updates sysDir ByRef to match. A missing or empty file
    ''' gives a fixed fallback date. LicRegCheck requires the result to fall on the install day.
    ''' </summary>
    Public Function GetupDate(ByRef sysDir As String) As Date
        Dim inspected As String, lastDat As String, fulpath As String
        Dim al As String()
        Dim fhandle As Short

        fulpath = sysDir & ConstDalFileName
        If Not System.IO.File.Exists(fulpath) Then
            sysDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.SystemX86)
            fulpath = sysDir & ConstDalFileName
            If Not System.IO.File.Exists(fulpath) Then
                Return CDates("2025/11/21")
            End If
        End If
        On Error GoTo L0
        Dim sr As New System.IO.StreamReader(fulpath, System.Text.Encoding.GetEncoding("shift_jis"), False, 1)
        lastDat = sr.ReadToEnd()
        sr.Close()
        If lastDat <> "" AndAlso lastDat IsNot Nothing Then
            al = lastDat.Replace(ControlChars.Lf, "").Replace(ControlChars.Quote, "").Split(ControlChars.Cr)
        Else
            Return CDates("2025/11/21")
        End If
        ' al(5) is the sixth line; a file with five or fewer lines uses the fallback date.
        If al.Length > 5 Then
            inspected = al(5)
        Else
            inspected = "2025/11/21"
        End If
        ' If 学校期限.dat exists in the application path and opens, a fixed date is returned instead
        ' of the .dal date. If it is absent or cannot be opened, control reaches L3, which returns
        ' the .dal date.
        fulpath = GetSetting(gconstRegName, "USER", "AplPath", CurDir()) & "学校期限.dat"
        fhandle = FreeFile()
        If Not System.IO.File.Exists(fulpath) Then
            GoTo L3
        End If
        On Error GoTo L3
        FileOpen(fhandle, fulpath, OpenMode.Input)
        Return CDates("2025/03/21")
' Read errors on the .dal file land here and return the same fixed date as the 学校期限.dat case.
L0:
        Err.Clear()
        Resume L1
L1:
        FileClose(fhandle)
        Return CDates("2025/03/21")
L3:
        FileClose(fhandle)
        Return CDates(inspected)
    End Function

    ''' <summary>
    ''' Loads the history file into DatesOfUZ, runs the rollback check and records whether only one
    ''' instance is running. A detected contradiction ends the process, so whenever this returns,
    ''' the result is False.
    ''' </summary>
    Public Function FunTimeCheck() As Boolean
        Dim bollicweb1 As Boolean = False
        bollicweb1 = CBool(GetSetting(gconstRegName, "USER", "NeedPatch2", 0))
        Dim heapTimes As String
        Dim datesL As String()
        ' The history path is a value read off the HKLM root key, defaulting to the .tcd file
        ' under the user's local AppData.
        heapTimes = CStr(Microsoft.Win32.Registry.LocalMachine.GetValue(
        "\SOFTWARE\ISID\DFL",
        System.Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile) + "\AppData\Local\IDIS\" & ConstTCDFile))
        Dim di As New System.IO.DirectoryInfo(heapTimes)
        If System.IO.File.Exists(heapTimes) Then
            Dim sr As New System.IO.StreamReader(heapTimes)
            datesL = sr.ReadToEnd().Replace(ControlChars.Lf, "").Split(ControlChars.Cr)
            sr.Close()
            ' A trailing newline leaves an empty last element, removed here; an empty file ends
            ' with zero elements and leaves DatesOfUZ unchanged.
            If datesL(datesL.Length - 1) = "" Then
                Array.Resize(datesL, datesL.Length - 1)

            End If
            If datesL.Length Then
                ' Empty lines inside the file become the default Date value instead of being
                ' parsed.
                DatesOfUZ = Array.ConvertAll(datesL, Function(wstr As String) If(wstr = "", Nothing, CDates(wstr)))
            End If
        End If
        If FunCheckTimeContradiction() Then
            MsgBox("深刻なシステム不良を検出しました。")
            End
        End If

        System.Threading.Thread.Sleep(1001)
        Try
            Dim myProcesses() As System.Diagnostics.Process
            ' 現在実行中のプロセスをすべて取得
            myProcesses = System.Diagnostics.Process.GetProcessesByName(gconstProcessName)
            ' Timer2 is disabled whatever the count; the count only sets GBolTimer2En. Exceptions
            ' here are swallowed.
            mdi2020.Instance.Timer2.Enabled = False

            If myProcesses IsNot Nothing AndAlso myProcesses.Length = 1 Then
                GBolTimer2En = True
            Else
                GBolTimer2En = False
            End If
        Catch ex As Exception
        End Try
        If bollicweb1 Then
            Dim u1 As Security.Principal.WindowsIdentity = Security.Principal.WindowsIdentity.GetCurrent()
            Dim wp As New System.Security.Principal.WindowsPrincipal(u1)
            '現在の Windows ユーザーが Administrator グループに
            '属しているか調べる
            If wp.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then

            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Runs the startup trial check, and its order matters. FunTimeCheck must run first so
    ''' DatesOfUZ is loaded and the rollback check done. Next the NeedPatch flags left by earlier
    ''' detections are applied, then the user ID and install dates are validated, with any failure
    ''' ending the process. Option values are loaded last, and the function returns 1 once the date
    ''' checks pass.
    ''' </summary>
    Public Function LicRegCheck() As Short
        '体験版
        FunTimeCheck()
        GInt10MinutesCount = CInt(Val(GetSetting(gconstRegName, "USER", "TENMNTS", "0")))
        Dim bollicenses As Boolean
        Dim bollicweb1 As Boolean
        Dim datGolive As Date
        Dim intm As Short

        ' NeedPatch holds the repeat count saved by FunCheckTimeContradiction; any positive value
        ' ends the app for non-administrators, while NeedPatch2 only warns.
        bollicenses = CInt(GetSetting(gconstRegName, "USER", "NeedPatch", 0)) > 0
        bollicweb1 = CBool(GetSetting(gconstRegName, "USER", "NeedPatch2", 0))

        If bollicweb1 Then

            Dim u1 As Security.Principal.WindowsIdentity = Security.Principal.WindowsIdentity.GetCurrent()
            Dim wp As New System.Security.Principal.WindowsPrincipal(u1)
            '現在の Windows ユーザーが Administrator グループに
            '属しているか調べる
            If wp.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
            Else
                MsgBox("管理者権限で再起動してください。", MsgBoxStyle.OkOnly, gconstProgramName)
            End If
        End If

        If bollicenses Then
            Dim u1 As Security.Principal.WindowsIdentity = Security.Principal.WindowsIdentity.GetCurrent()
            Dim wp As New System.Security.Principal.WindowsPrincipal(u1)
            '現在の Windows ユーザーが Administrator グループに
            '属しているか調べる
            If wp.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
            Else
                MsgBox("デバイスに不具合があります。アプリケーションを終了します。", MsgBoxStyle.OkOnly, gconstProgramName)
                End
            End If
        End If
        Dim wKinstalledate As Date, WKLASTDATE As Date
        ' From here on, errors are skipped line by line. A registry value that fails to convert
        ' leaves its global unchanged, and the next line still runs.
        On Error Resume Next
        gstrUserName = GetSetting(gconstRegName, "USER", "NAME", "")
        gstrUserCName = GetSetting(gconstRegName, "USER", "CNAME", gstrUserName)
        gstrUserID = GetSetting(gconstRegName, "USER", "ID", "")
        gstrPrtReg = GetSetting(gconstRegName, "USER", "gstrPrtReg", "0")
        gstrCSVReg = GetSetting(gconstRegName, "USER", "gstrCSVReg", "0")

        ' A missing INDATE defaults to the sentinel, which the check below treats as expired.
        WKLASTDATE = CDates(GetSetting(gconstRegName, "USER", "LASTDAY", "2025/03/21"))
        wKinstalledate = CDates(GetSetting(gconstRegName, "USER", "INDATE", GConstEndedLim))
        InstalledDate = wKinstalledate
        ' The ini file is consulted only when the registry holds no ID; it may supply the ID and
        ' both dates.
        If gstrUserID = "" Then getupDates(wKinstalledate, WKLASTDATE)
        If gstrUserID = "" Or gstrUserID = "体験版" Then
            MsgBox("体験版の試用期限を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If
        ' Example: an install 5 days ago gives 5. A clock set before the install date gives a
        ' negative value, which is also rejected below.
        NokoriDate = DateDiff(DateInterval.Day, wKinstalledate, Today)

        ' Writing the sentinel makes the expiry stick even if the clock is later moved back.
        If wKinstalledate = CDates(GConstEndedLim) Or (NokoriDate > 31) Or (NokoriDate < 0) Then
            '期限切れ
            MsgBox("体験版の試用期間を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
            SaveSetting(gconstRegName, "USER", "INDATE", GConstEndedLim)
            End
        End If
        SysDir = GetSetting(gconstRegName, "USER", "sysdir", System.Environment.GetFolderPath(System.Environment.SpecialFolder.System))
        If SysDir = "" Then
            MsgBox("体験版の試用期間を超過したか、セットアップが正しく行われていません。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If
        ' Every ID reaching here is neither empty nor the trial marker, so this branch always
        ' runs. The .dal date must fall on the same day as the registry install date; otherwise
        ' the registry date is taken as altered.
        If gstrUserID <> "体験版" Then
            '日付改ざんの検査
            datGolive = GetupDate(SysDir)
            If datGolive = CDates(GConstEndedLim) Or
             DateDiff(DateInterval.Day, wKinstalledate, datGolive) <> 0 Then
                '期限切れ
                MsgBox("体験版の試用期間を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
                End
            End If
            LicRegCheck = 1
            gintUsers = 1
        End If
        ' Each registry string is converted implicitly to the global's type, and a missing key
        ' yields the default shown.
        gintItteFLG = GetSetting(gconstRegName, "USER", "ITTE", Str(2))
        gintItteView = GetSetting(gconstRegName, "OPTION", "ITTEVIEW", 0)
        gintSaveAuto = GetSetting(gconstRegName, "OPTION", "SAVEAUTO", 3)
        gstrSavePath = GetSetting(gconstRegName, "OPTION", "SAVEPATH", GetSetting(gconstRegName, "USER", "AplPath", ".\") & "自動バックアップ.ide")
        gintSIKO = GetSetting(gconstRegName, "OPTION", "SIKO", 4)
        gintABC = GetSetting(gconstRegName, "OPTION", "ABC", 0)
        gintNoTndm = GetSetting(gconstRegName, "OPTION", "NOTNDM", 0)

        gintONAJI = GetSetting(gconstRegName, "OPTION", "ONAJI", 1)
        gintONAJIJS = GetSetting(gconstRegName, "OPTION", "ONAJIJS", 0)
        gintONAJIJSEN = GetSetting(gconstRegName, "OPTION", "ONAJIJSEN", 0)
        gintOPTMAX = GetSetting(gconstRegName, "OPTION", "OPTMAX", -5)
        gintOPTREN = GetSetting(gconstRegName, "OPTION", "OPTREN", -4)
        gintOPTRENBRK = GetSetting(gconstRegName, "OPTION", "OPTRENBRK", 0)
        gintOPTDBLV = GetSetting(gconstRegName, "OPTION", "OPTDBLV", 0)
        gintOPTGOZEN = GetSetting(gconstRegName, "OPTION", "OPTGOZEN", 0)
        gintOPTYOKO = GetSetting(gconstRegName, "OPTION", "OPTYOKO", 0)
        gintRENDO = GetSetting(gconstRegName, "OPTION", "RENDO", 0)
        gintAIRENDO = GetSetting(gconstRegName, "OPTION", "AIRENDO", 1)

        gintOBIFLG = GetSetting(gconstRegName, "OPTION", "OBIFLG", -4)
        gintOSIDASI = GetSetting(gconstRegName, "OPTION", "OSIDASI", 1)
        gintOSIDASIRoom = GetSetting(gconstRegName, "OPTION", "OSIDASIR", 1)
        gintTEIAN = GetSetting(gconstRegName, "OPTION", "TEIAN", 0)
        gintOPTCHO = GetSetting(gconstRegName, "OPTION", "OPTCHOU", 0)
        gintTryLIMIT = GetSetting(gconstRegName, "OPTION", "OPTTRYLIMIT", 0)
        gintTEIANV = GetSetting(gconstRegName, "OPTION", "TEIANV", 1)
        gintSINTYOK = GetSetting(gconstRegName, "OPTION", "SINTYOK", 1)
        gintOPT1JKN = GetSetting(gconstRegName, "OPTION", "OPT1JKN", 0)
        gintOPT1JKI = GetSetting(gconstRegName, "OPTION", "OPT1JKI", 1)

        gintJOHOV = GetSetting(gconstRegName, "OPTION", "JOHOV", 1)
        gintNIDOBI = GetSetting(gconstRegName, "OPTION", "NIDOBI", 1)
        gintTEIANColor = GetSetting(gconstRegName, "OPTION", "OPTTEICOLOR", 0)

        gintLCNT = GetSetting(gconstRegName, "OPTION", "OPTLCNT", 0)
        gintSSName = GetSetting(gconstRegName, "OPTION", "SSName", -1)
        gintGuideMSG = GetSetting(gconstRegName, "OPTION", "GUIDEMSG", 0)
        gintGuideMSGB = GetSetting(gconstRegName, "OPTION", "GUIDEMSGB", 0)
        gintTCLSRen = GetSetting(gconstRegName, "OPTION", "OPTTCLSREN", 0)

        gstrUsrID = GetSetting(gconstRegName, "OPTION", "OID", gstrUserID)
        gSPFlg = 0
        gSPFlg2 = 0
        gSPFlgS = 0
        gSPFlgDG = 0
        gintIdoSel = 0
        gintSPv3 = 0


        gintClassMASK = 0
        gintLessonMASK = 0
        mdi2020.pop1Kakikae.Visible = False
        TenaVFLGC = GetSetting(gconstRegName, "OPTION", "TenaVFLGC", 1)
        TenaVFLGR = GetSetting(gconstRegName, "OPTION", "TenaVFLGR", 0)
        TenaVFLGL = GetSetting(gconstRegName, "OPTION", "TenaVFLGL", 0)
        TenaVFLGT = GetSetting(gconstRegName, "OPTION", "TenaVFLGT", 1)
        ' OPTMASK is stored as a string and passed through fstriNMExpand instead of being
        ' converted directly.
        gintMASK = fstriNMExpand(GetSetting(gconstRegName, "OPTION", "OPTMASK", "0"))
        gintTeachMASK = GetSetting(gconstRegName, "OPTION", "OPTMASKT", 0)
        gintSMASK = GetSetting(gconstRegName, "OPTION", "SMASK", 0)
        gintSEIGEN = GetSetting(gconstRegName, "OPTION", "SEIGEN", 300)
        gintHiruyasumi = GetSetting(gconstRegName, "USER", "HIRUYASUMI", 4)
        ' Example: HIRUYASUMI 4 with gintHour 4 is reset to 0; the value survives only when it is
        ' below gintHour.
        If gintHiruyasumi >= gintHour Then gintHiruyasumi = 0
        intm = 1
        ' Entries 1 to 6 of SAViewFLG are set to 1; entry 0 is then set to 5.
        While intm <= 6
            SAViewFLG(intm) = 1
            intm = intm + 1
        End While
        SAViewFLG(0) = 5
        gstrAplPath = GetSetting(gconstRegName, "USER", "AplPath", CurDir())
        ' Adds a trailing backslash so file names can be appended directly.
        If Right$(gstrAplPath, 1) <> "\" Then
            gstrAplPath = gstrAplPath & "\"
        End If
        If LicRegCheck = 6 Then LicRegCheck = 0
        ReDim WKPrnTable(1)
        ReDim WKPrnTableC(1)
        ReDim WKPrnTableT(1)
        gstrOptReg = GetSetting(gconstRegName, "USER", "gstrOptReg", "0")
        ' Profile 4 is replaced by the saved gstrPRVOptReg profile, and that choice is written
        ' back so later launches start from it.
        If gstrOptReg = "4" Then
            gstrOptReg = GetSetting(gconstRegName, "USER", "gstrPRVOptReg", "0")
            SaveSetting(gconstRegName, "USER", "gstrOptReg", gstrOptReg)

        End If
        ' A non-zero profile number selects the OPTION<n> section. Each value there overrides the
        ' one just loaded, which serves as its default, except OPTMASK, which defaults to "0".
        If gstrOptReg <> "0" Then
            gintSIKO = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "SIKO", gintSIKO)
            gintONAJI = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ONAJI", gintONAJI)
            gintONAJIJS = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ONAJIJS", gintONAJIJS)
            gintONAJIJSEN = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ONAJIJSEN", gintONAJIJSEN)
            gintABC = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "ABC", gintABC)
            gintOPTMAX = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTMAX", gintOPTMAX)
            gintOPTREN = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTREN", gintOPTREN)
            gintOPTRENBRK = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTRENBRK", gintOPTRENBRK)
            gintOPT1JKN = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPT1JKN", gintOPT1JKN)
            gintOPT1JKI = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPT1JKI", gintOPT1JKI)

            gintOPTGOZEN = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTGOZEN", gintOPTGOZEN)
            gintTCLSRen = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTTCLSREN", gintTCLSRen)
            gintOPTYOKO = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTYOKO", gintOPTYOKO)
            gintMASK = fstriNMExpand(GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTMASK", "0"))
            gintTeachMASK = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTMASKT", gintTeachMASK)
            gintSMASK = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "SMASK", gintSMASK)

            gintOBIFLG = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OBIFLG", gintOBIFLG)
            gintNIDOBI = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "NIDOBI", gintNIDOBI)
            gintOSIDASI = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OSIDASI", gintOSIDASI)
            gintOSIDASIRoom = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OSIDASIR", gintOSIDASIRoom)
            gintTEIAN = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "TEIAN", gintTEIAN)
            gintOPTCHO = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTCHOU", gintOPTCHO)
            gintTryLIMIT = GetSetting(gconstRegName, "OPTION" & gstrOptReg, "OPTTRYLIMIT", gintTryLIMIT)
        End If

        ' Reached only when every check above passed; shows the elapsed days and records today as
        ' LASTDAY.
        MsgBox("体験版の試用期間は１カ月間です(" + Trim(Str(NokoriDate)) + "日経過)", MsgBoxStyle.OkOnly, gconstProgramName)
        SaveSetting(gconstRegName, "USER", "LASTDAY", Format(Date.Today, "yyyy/MM/dd"))
        Err.Clear()
        On Error GoTo 0
    End Function


    Public Sub CallUpdater()
        MsgBox("体験版ではこの機能はご利用になれません。", MsgBoxStyle.OkOnly, gconstProgramName)
    End Sub
    ' 体験版期間延長パッチ・期間前チェック
    Public Function FunCheckTimeContradiction(Optional ByVal WriteFile As Boolean = False) As Boolean
        Dim ItCurrent As Integer, Index As Integer
        Static booldone As Boolean = False
        Dim kazu As Integer, ramounts As Integer
        Dim heapTimes As String
        ItCurrent = GetSetting(gconstRegName, "USER", "InformedC", 0)
        ' Exceeding the running-time cap ends the process even before the re-entry guard.
        If GInt10MinutesCount > Limitof10minutes Then
            MsgBox("体験版の試用期限を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
            End
        End If
        ' The static flag is cleared on every normal exit below; while it is set, another call
        ' returns False at once.
        If booldone Then Return False
        booldone = True
        If DatesOfUZ Is Nothing Then
            ' With no history yet, the history starts with now; the sleep keeps the next timestamp
            ' at least a second later.
            DatesOfUZ = {Date.Now}
            System.Threading.Thread.Sleep(1001)
        Else
            If WriteFile = False Then
                Array.Resize(DatesOfUZ, DatesOfUZ.Length + 1)
                System.Threading.Thread.Sleep(1001)
                DatesOfUZ(DatesOfUZ.Length - 1) = Date.Now
            End If
        End If
        kazu = 0
        ramounts = 0
        heapTimes = CStr(Microsoft.Win32.Registry.LocalMachine.GetValue(
        "\SOFTWARE\ISID\DFL",
        System.Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile) + "\AppData\Local\IDIS\" & ConstTCDFile))
        Try
            If Not System.IO.Directory.Exists(heapTimes) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(heapTimes))
            End If
            If Not System.IO.File.Exists(heapTimes) Then
                System.IO.File.Create(heapTimes).Close()
            End If
            ' Fewer than two entries cannot form a pair, so nothing is checked.
            If DatesOfUZ.Length < 2 Then
                booldone = False
                Return False
            End If
            ' Compares pairs (0,1) up to (Length-3, Length-2), so the newest entry is in no pair.
            ' Example: with five entries, pairs (0,1), (1,2) and (2,3) are checked.
            For Index = 1 To DatesOfUZ.Length - 2
                If DatesOfUZ(Index - 1) > DatesOfUZ(Index) Then
                    kazu += 1
                ElseIf DatesOfUZ(Index - 1) = DatesOfUZ(Index) Then
                    kazu += 1
                    ramounts += 1
                End If
            Next
            ' Example: InformedC 0 and one step back shows the warning and stores 1. The same
            ' history next time has kazu 1 and is passed over. A second step back gives kazu 2,
            ' which is above 1, and warns again.
            If ItCurrent < kazu AndAlso (kazu >= 1 AndAlso ramounts = 0) Then
                '初回の場合
                MsgBox("システムに不具合があります。マザーボードの電池の交換などが必要な場合があります。")
                ItCurrent += 1
                SaveSetting(gconstRegName, "USER", "InformedC", ItCurrent)

            ElseIf kazu >= 2 OrElse ramounts > 0 Then
                ' Reached on any repeated timestamp, or with at least two steps back that were all
                ' warned about before. Machine and user details go to a separate report file
                ' before the process ends.
                heapTimes = CStr(Microsoft.Win32.Registry.LocalMachine.GetValue(
        "\SOFTWARE\ISID\DFL",
        System.Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile) + "\AppData\Local\IDIS\" & "reportL001.tcd"))

                If Not System.IO.Directory.Exists(heapTimes) Then
                    System.IO.Directory.CreateDirectory(
                    System.IO.Path.GetDirectoryName(heapTimes))
                End If
                If Not System.IO.File.Exists(heapTimes) Then
                    System.IO.File.Create(heapTimes).Close()
                End If
                Dim sw As New System.IO.StreamWriter(heapTimes, False, System.Text.Encoding.UTF8)
                sw.WriteLine(My.Computer.Name & ":" & My.User.Name)
                sw.WriteLine(My.Computer.Screen.DeviceName)
                sw.WriteLine(My.Computer.Info.AvailablePhysicalMemory)
                sw.WriteLine(My.Computer.Info.OSVersion)
                sw.WriteLine(My.Computer.Info.OSPlatform)
                sw.WriteLine(My.User.Name)
                sw.WriteLine(ramounts)
                sw.Close()
                ' The repeat count becomes NeedPatch, which makes LicRegCheck end the app for
                ' non-administrators on later launches.
                SaveSetting(gconstRegName, "USER", "NeedPatch", ramounts)
                MsgBox("システムの欠陥を検出しました。アプリケーションを終了します。")
                booldone = False
                End
                Return True
            End If

            ' After trimming, the timer interval follows the history length: more than 10 entries
            ' give 600000, the interval MDIFormTimer2 counts as ten minutes; 4 to 10 entries give
            ' 60000; fewer keep the stored value.
            If DateTimeTrim() = False Then
                SaveSetting(gconstRegName, "USER", "NeedPatch2", -1)
            Else
                If DatesOfUZ.Length > 3 Then
                    If DatesOfUZ.Length > 10 Then
                        SaveSetting(gconstRegName, "USER", "SecondsOfPatch", 600000)
                    Else
                        SaveSetting(gconstRegName, "USER", "SecondsOfPatch", 60000)
                    End If
                End If
            End If

            ' Without WriteFile, the appended timestamp stays only in memory.
            If WriteFile = False Then
                booldone = False
                Return False
            End If
            ' The file is kept hidden, so the attribute is cleared to allow overwriting and then
            ' set again.
            System.IO.File.SetAttributes(heapTimes, IO.FileAttributes.Normal)
            Dim sw2 As New System.IO.StreamWriter(heapTimes, False, System.Text.Encoding.UTF8)
            ' Each Date is written in its default string form, which FunTimeCheck reads back
            ' through CDates.
            Array.ForEach(DatesOfUZ, Sub(strs) sw2.WriteLine(strs))
            sw2.Close()
            System.IO.File.SetAttributes(heapTimes, IO.FileAttributes.Hidden)
        Catch ex As Exception

        End Try
        booldone = False
        Return False
    End Function

    ''' <summary>
    ''' Thins the history: for each in-order pair on the same past calendar day, the earlier entry
    ''' is removed, so entries dated today are kept. Scanning uses the same pair range as
    ''' FunCheckTimeContradiction. Removal works on a copy and finds the entry by value, so indexes
    ''' into DatesOfUZ stay valid. Example: Mon 09:00, Mon 15:00, Tue 08:00 drops Mon 09:00.
    ''' </summary>
    Public Function DateTimeTrim() As Boolean
        Dim sdf As New System.Collections.ArrayList(DatesOfUZ)
        Try

            If DatesOfUZ.Length < 1 Then
                Return True
            End If
            For index = 1 To DatesOfUZ.Length - 2


                If DatesOfUZ(index - 1) > DatesOfUZ(index) Then
                    ' Changing the For variable skips the next pair, so the entry after a step
                    ' back or repeat is not compared with its successor.
                    index += 1
                ElseIf DatesOfUZ(index - 1) = DatesOfUZ(index) Then
                    index += 1

                Else
                    If DatesOfUZ(index - 1).Date = DatesOfUZ(index).Date Then
                        If DatesOfUZ(index - 1).Date <> Date.Today Then
                            ' IndexOf finds the first equal value, so with duplicates the first
                            ' copy is removed.
                            sdf.RemoveAt(sdf.IndexOf(DatesOfUZ(index - 1)))

                        End If
                    End If
                End If
            Next

            ' The trimmed copy replaces the history only if the loop finishes; on an exception the
            ' old array stays.
            DatesOfUZ = CType(sdf.ToArray(GetType(Date)), Date())
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Shows that saving is unavailable in the trial and returns 1 whatever the arguments.
    ''' </summary>
    Public Function funPutIdeFile(ByVal str As String, Optional ByVal dumpbol As Boolean = False) As Short
        Dim EEEER As Short
        EEEER = 1
        MsgBox("この体験版では保存機能をご利用いただけません。", MsgBoxStyle.OkOnly, gconstProgramName)
        Return EEEER
    End Function


    ''' <summary>
    ''' Sets the caller's interval from SecondsOfPatch (default 10000), re-runs the rollback check,
    ''' and at the 600000 interval counts running time. The first such tick in a session is skipped
    ''' because gintc must exceed 1. Each later tick adds one to GInt10MinutesCount, saves it and
    ''' re-checks days and the cap. Example: 4465 counted ticks exceed 4464 and end the trial.
    ''' </summary>
    Friend Sub MDIFormTimer2(ByRef intt2 As Integer)
        Static gintc As Integer = 0
        Try
            intt2 = CInt(GetSetting(gconstRegName, "USER", "SecondsOfPatch", 10000))
            If FunCheckTimeContradiction() Then
                MsgBox("深刻なシステム不良を検出しました。")
                End
            End If
            If intt2 = 600000 Then

                gintc = gintc + 1
                If gintc > 1 Then
                    GInt10MinutesCount += 1
                    SaveSetting(gconstRegName, "USER", "TENMNTS", GInt10MinutesCount)
                    NokoriDate = DateDiff(DateInterval.Day, InstalledDate, Today)
                    ' Applies the same expiry rules as LicRegCheck plus the running-time cap, and
                    ' saves the sentinel before ending.
                    If (InstalledDate = CDates(GConstEndedLim)) Or (NokoriDate > 31) Or (NokoriDate < 0) OrElse
                GInt10MinutesCount > Limitof10minutes Then
                        '期限切れ
                        SaveSetting(gconstRegName, "USER", "INDATE", GConstEndedLim)
                        MsgBox("体験版の試用期間を超過しました。", MsgBoxStyle.OkOnly, gconstProgramName)
                        End
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

End Module
