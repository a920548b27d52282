' A dialog picks a start and end month and day, then on OK writes scheduled lessons and period
' times into the actual-record entries for every day in that range. Load calls GetRegJisseki,
' checks the radio button matching GintInputType, fills both month combos from
' basFileN.gstrNENGETU and restores the last saved range; changing a month combo rebuilds its day
' list. The buttons only set endType and close; FormClosing asks for confirmation and then does
' all the writing into shared basFileN arrays. The radio buttons choose what gets written and save
' that choice, but only after Load has set sFin.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmKikan2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 whenever a date selection or record entry changes; Load resets it to 0 at its end
    ''' because filling the controls there fires the same change handlers.
    ''' </summary>
    Dim UpdateFlg As Short

    ''' <summary>
    ''' Typing in a month combo is forwarded to the selection handler so the day list is rebuilt the
    ''' same way as when an item is picked.
    ''' </summary>
    Private Sub cmbNenGetu_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.TextChanged, _cmbNenGetu_0.TextChanged
        Call cmbNenGetu_SelectedIndexChanged(eventSender, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Tag 0 is the start combo and tag 1 the end combo. Both rebuild their day list from MonthDays
    ''' of the picked item, but the start defaults to day 1 and the end to the month's last day, so
    ''' picking a single month on both sides covers the whole month.
    ''' </summary>
    Private Sub cmbNenGetu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmbNenGetu_1.SelectedIndexChanged, _cmbNenGetu_0.SelectedIndexChanged
        ' Tag and SelectedIndex are read late-bound, which Option Strict Off allows; the tag is
        ' expected to be 0 or 1.
        Dim Index As Short = eventSender.Tag
        Dim i As Short
        Select Case Index
            Case 0
                _hinichi_0.Items.Clear()
                Dim anMONTHEND = basFileN.MonthDays(eventSender.SelectedIndex + 1)
                i = 1
                Do While i <= anMONTHEND
                    ' Each day is padded to two characters, 5 giving " 5" and 12 giving "12";
                    ' inserting at i - 1 keeps the list index equal to day minus one, which Load
                    ' and FormClosing rely on.
                    _hinichi_0.Items.Insert(i - 1, VB.Right(" " & Trim(Str(i)), 2))
                    i = i + 1
                Loop
                _hinichi_0.SelectedIndex = 0
            Case 1
                _hinichi_1.Items.Clear()
                Dim anMONTHEND = basFileN.MonthDays(eventSender.SelectedIndex + 1)
                i = 1
                Do While i <= anMONTHEND
                    _hinichi_1.Items.Insert(i - 1, VB.Right(" " & Trim(Str(i)), 2))
                    i = i + 1
                Loop
                ' Selects the last item, e.g. index 29 for a 30-day month, so the range ends on
                ' the final day.
                _hinichi_1.SelectedIndex = basFileN.MonthDays(eventSender.SelectedIndex + 1) - 1
        End Select
        UpdateFlg = 1
    End Sub

    ''' <summary>
    ''' Outcome read by FormClosing: 1 after OK, 2 after Cancel, and 0 when the form is closed any
    ''' other way; only 1 leads to writing data.
    ''' </summary>
    Dim endType As Short = 0
    ''' <summary>
    ''' The OK, Cancel and Help buttons share this handler and are told apart by their Tag.
    ''' </summary>
    Private Sub ComOkCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCancel_0.Click, _ComOkCancel_1.Click, _ComOkCancel_2.Click
        Dim Index As Short = eventSender.Tag
        Select Case Index
            Case 0
                ' OK closes only when all four combos have a selection; otherwise a warning is
                ' shown and the dialog stays open.
                If _cmbNenGetu_0.SelectedIndex < 0 Or _cmbNenGetu_1.SelectedIndex < 0 Or _hinichi_0.SelectedIndex < 0 Or _hinichi_1.SelectedIndex < 0 Then
                    MsgBox("期間の指定で未入力の部分があります", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "未入力項目があります")
                Else
                    endType = 1
                    Me.Close()
                End If
            Case 1
                endType = 2
                Me.Close()
            Case 2
                Dim ctl1 As System.Windows.Forms.Control = Me
                ' Tag 2 opens a help page given as a relative path, with this form passed as the
                ' owner control.
                subHELPOpen(ctl1, "html/20075jlc.htm")
        End Select
    End Sub

    '----------------------------------------------------------------------
    Private Sub frmKikan2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short

        ' Runs before the radio button is checked; sFin is still False here, so the CheckedChanged
        ' that follows does not write the setting back.
        Call GetRegJisseki()

        Select Case basFileN.GintInputType
            Case 0
                RadioBEnterType0.Checked = True
            Case 1
                RadioBEnterType1.Checked = True
            Case 2
                RadioBEnterType2.Checked = True
        End Select

        Me.UpdateFlg = 0
        ' Both month combos are disabled while the twelve entries are added.
        _cmbNenGetu_0.Enabled = False
        _cmbNenGetu_1.Enabled = False
        _cmbNenGetu_0.Items.Clear()
        _cmbNenGetu_1.Items.Clear()
        i = 1
        Do 
            ' gstrNENGETU is read from 1 to 12, so combo index i - 1 holds entry i.
            _cmbNenGetu_0.Items.Add(basFileN.gstrNENGETU(i))
            _cmbNenGetu_1.Items.Add(basFileN.gstrNENGETU(i))
            i = i + 1
        Loop Until i > 12
        _cmbNenGetu_0.Enabled = True
        _cmbNenGetu_1.Enabled = True
        ' Setting SelectedIndex fires the selection handler, which fills the day lists, so the day
        ' selections on the following lines have items to point at.
        _cmbNenGetu_0.SelectedIndex = 0
        _cmbNenGetu_1.SelectedIndex = 0
        _hinichi_0.SelectedIndex = 0
        _hinichi_1.SelectedIndex = 0
        i = 1
        Do 
            ' Restores the previous range by matching the saved month text; the saved day is
            ' padded text, so Val(" 5") gives 5 and index 4.
            If basFileN.gstrInST = basFileN.gstrNENGETU(i) Then
                _cmbNenGetu_0.SelectedIndex = i - 1
                _hinichi_0.SelectedIndex = CInt(Val(basFileN.gstrInSTD) - 1)
            End If
            If basFileN.gstrInED = basFileN.gstrNENGETU(i) Then
                _cmbNenGetu_1.SelectedIndex = i - 1
                _hinichi_1.SelectedIndex = CInt(Val(basFileN.gstrInEDD) - 1)
            End If
            i = i + 1
        Loop Until i > 12
        ' Cleared again because the programmatic selections above set the flag through the change
        ' handlers.
        UpdateFlg = 0
        Me.CenterToParent()
        ' Set last so that only radio changes made by the user after loading are saved.
        sFin = True
    End Sub

    ''' <summary>
    ''' Runs for every close but writes data only after OK and a Yes answer. It orders the chosen
    ''' dates, stores them back, finds the matching day slots in ActualRecords and, for each day and
    ''' period, works out the band number, then copies lesson, teacher and room numbers and/or
    ''' period times into each class entry, as GintInputType allows.
    ''' </summary>
    Private Sub frmKikan2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i, k, s, c1, c2, op, T, ii As Short
        Dim PD, RM As Short
        Dim LRmax, gX, jj, wkDY As Short
        Dim jST, jED, jType As Short
        Dim CNUM, TNUM, LNUM, RNUM As Short
        Dim komaIndex, hNum, SetNo, classNo, L As Short
        Dim workJIgen(3) As Short
        Dim workObiNo(16) As Short
        Dim gyo As String

        Dim dayKey, nenGetuKey, MONTHKEY, YEARKEY, onYobi2 As Integer
        Dim ObiNo2 As Short
        Dim ToDate As Date
        Dim OBICNT As Short


        ' Only the OK path is confirmed: Yes keeps endType 1, No turns it into 2 so the form
        ' closes without writing, and Cancel keeps the form open.
        If endType = 1 Then
            Select Case CShort(MsgBox("指定期間に授業実績データを一括して登録しますか？", MsgBoxStyle.YesNoCancel, "授業実績一括入力"))
                Case MsgBoxResult.Yes
                    endType = 1
                Case MsgBoxResult.No
                    endType = 2
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    Exit Sub
            End Select
        End If
        If (endType = 2) Or (endType = 0) Then
            Exit Sub
        End If

        ' Raises the shared update flag before any record is touched.
        gintUpdateFlg = 1
        Call SetMousePtr(gintMOUSE_HOURGLASS)

        Dim fromNen As Short
        Dim toNen As Short

        Dim fromHiD As Short
        Dim toHiD As Short

        fromNen = _cmbNenGetu_0.SelectedIndex
        toNen = _cmbNenGetu_1.SelectedIndex

        fromHiD = _hinichi_0.SelectedIndex
        toHiD = _hinichi_1.SelectedIndex
        '----------------------------------------------------------------------
        If (fromNen > toNen) Then
            fromNen = _cmbNenGetu_1.SelectedIndex
            toNen = _cmbNenGetu_0.SelectedIndex

            fromHiD = _hinichi_1.SelectedIndex
            toHiD = _hinichi_0.SelectedIndex
        ElseIf (fromNen = toNen And fromHiD > toHiD) Then
            fromHiD = _hinichi_1.SelectedIndex
            toHiD = _hinichi_0.SelectedIndex
        End If
        '----------------------------------------------------------------------
        basFileN.gstrInST = basFileN.gstrNENGETU(fromNen + 1)
        basFileN.gstrInSTD = VB.Right(" " & Trim(Str(fromHiD + 1)), 2)

        basFileN.gstrInED = basFileN.gstrNENGETU(toNen + 1)
        basFileN.gstrInEDD = VB.Right(" " & Trim(Str(toHiD + 1)), 2)

        k = 0
        op = 1
        Do 
            If basFileN.gstrInST = basFileN.gstrNENGETU(op) Then
                k = 1
            End If
            If basFileN.gstrInED = basFileN.gstrNENGETU(op) Then
                k = 0
            End If
            op = op + 1
        Loop Until op > 12
        '----------------------------------------------------------------------

        s = 0
        c1 = 0
        i = 1
        Do 
            If basFileN.ActualRecords(i).atDate = CDate(basFileN.gstrInST & "/" & basFileN.gstrInSTD) Then
                s = i
            End If
            '実績の終了年月日索出
            If basFileN.ActualRecords(i).atDate = CDate(basFileN.gstrInED & "/" & basFileN.gstrInEDD) Then
                c1 = i
                Exit Do
            End If
            i = i + 1
        Loop Until i > 366
        '----------------------------------------------------------------------
        OBICNT = 0
        Dim tara As Boolean
        Dim isClass As Boolean = Me.CheckB_ClassShitei.Checked
        Dim isSelectAllClass As Boolean = True
        ' With class selection checked, FrmSelectCT is shown modally; the GtprnSelectClass flags
        ' read afterwards decide per class at the write steps below whether a class may be
        ' written.
        If isClass Then
            Dim f As New FrmSelectCT
            f.TargetType = 1
            f.ShowDialog(fmdiNenkan)
            f.Dispose()
            Dim max As Integer = gintCMAX
            For icnt As Integer = 1 To max
                If icnt < GtprnSelectClass.Length Then
                    If GtprnSelectClass(icnt).FLG = 1 Then
                        Continue For
                    End If
                End If
                isSelectAllClass = False
                Exit For
            Next
        End If

        ' Main loop over every day slot from the start index to the end index, using the shared
        ' workNenIndex as the cursor.
        Dim I31 As Short = s
        Dim I32 As Short = c1
        basFileN.workNenIndex = I31
        Do While basFileN.workNenIndex <= I32
            ' Each record in the range is stamped with the current timetable file name.
            basFileN.ActualRecords(basFileN.workNenIndex).JikanFile = basFileN.gstrJikanFile
            dayKey = basFileN.Nenkan(basFileN.workNenIndex).intNiti
            nenGetuKey = basFileN.Nenkan(basFileN.workNenIndex).intNenGetu
            MONTHKEY = basFileN.gintGETU(nenGetuKey)
            YEARKEY = basFileN.gintNEN(nenGetuKey)
            ' The weekday is shifted by one to index GDateTimeKihon, the per-weekday, per-period
            ' time template.
            onYobi2 = basFileN.Nenkan(basFileN.workNenIndex).intYOBI + 1
            '各時限に関して
            Dim I34 As Short = gintHMAX
            ' For each period T, workObiNo(T) starts as the band number already stored in the
            ' record.
            For T = 1 To I34
                workObiNo(T) = basFileN.ActualRecords(basFileN.workNenIndex).obiNo(T)
                ' When nothing is stored and band numbering is off, the band comes from
                ' gintobiNum, which holds 8 slots per day index; day index 3, period 2 reads slot
                ' (3 - 1) * 8 + 2 = 18. Day index 0 gives band 0.
                If workObiNo(T) = 0 And basFileN.strOBIflg = "" Then
                    If (basFileN.Nenkan(basFileN.workNenIndex).intDayindex > 0) Then
                        workObiNo(T) = basFileN.gintobiNum((basFileN.Nenkan(basFileN.workNenIndex).intDayindex - 1) * 8 + T)
                    Else
                        workObiNo(T) = 0
                    End If
                ElseIf basFileN.strOBIflg <> "" And basFileN.ActualRecords(basFileN.workNenIndex).obiNo(0) = 0 Then
                    ObiNo2 = 0
                    ' 現在日付から遡る
                    For ii = basFileN.workNenIndex To 1 Step -1
                        ObiNo2 = basFileN.ActualRecords(ii).obiNo(0)
                        If ObiNo2 > 0 Then
                            ' Setting the loop variable to 0 ends the Step -1 loop, since the next
                            ' value falls below 1.
                            ii = 0  ' **** EXIT FOR ****
                        End If
                    Next ii
                    Dim I37 As Short = gintHMAX
                    ii = 1
                    ' Every period that has a band in gintobiNum gets the next number, wrapping
                    ' after obiMAX; e.g. last counter 4, obiMAX 5 and three banded periods give 5,
                    ' 1, 2. Days with index 0 or intJigen(0) = 9 get 0 in every period.
                    Do While ii <= I37
                        If (basFileN.Nenkan(basFileN.workNenIndex).intDayindex > 0) And basFileN.Nenkan(basFileN.workNenIndex).intJigen(0) <> 9 Then
                            If basFileN.gintobiNum((basFileN.Nenkan(basFileN.workNenIndex).intDayindex - 1) * 8 + ii) > 0 Then
                                ObiNo2 = ObiNo2 + 1
                                If ObiNo2 > basFileN.obiMAX Then
                                    ObiNo2 = 1
                                End If
                                basFileN.ActualRecords(basFileN.workNenIndex).obiNo(ii) = ObiNo2
                            End If
                        Else
                            basFileN.ActualRecords(basFileN.workNenIndex).obiNo(ii) = 0
                        End If
                        ii = ii + 1
                    Loop
                    ' The last number is stored in obiNo(0), so later days continue the sequence
                    ' and later periods of this day skip this block.
                    basFileN.ActualRecords(basFileN.workNenIndex).obiNo(0) = ObiNo2
                    workObiNo(T) = basFileN.ActualRecords(basFileN.workNenIndex).obiNo(T)
                End If
            Next T
            '2) 定数関連
            workJIgen(0) = 7
            workJIgen(1) = 6
            workJIgen(2) = 7
            jST = 1
            jED = gintHMAX
            ' Classes 1 to ClassCount are processed; CLMAX is raised to ClassCount when it is 0 or
            ' smaller, and never lowered.
            RM = 1
            If basFileN.ActualRecords(basFileN.workNenIndex).CLMAX = 0 Then
                c2 = basFileN.ClassCount
                basFileN.ActualRecords(basFileN.workNenIndex).CLMAX = basFileN.ClassCount
            Else
                If basFileN.ActualRecords(basFileN.workNenIndex).CLMAX < basFileN.ClassCount Then
                    c2 = basFileN.ClassCount
                    basFileN.ActualRecords(basFileN.workNenIndex).CLMAX = basFileN.ClassCount
                Else
                    c2 = basFileN.ClassCount
                End If
            End If
            For LRmax = jST To jED
                ' With IDEFLG 0, lessons come from the KOMA list; any other value reads the class
                ' definitions in the Else branch.
                If IDEFLG = 0 Then
                    For komaIndex = 1 To gintKMAX '最大コマ数
                        hNum = KOMA(komaIndex).intHnum
                        ' A KOMA entry belongs to this period when its band number matches the
                        ' period's band.
                        If workObiNo(LRmax) = basFileN.gintobiNum(hNum) Then
                            PD = 1
                            gX = LRmax
                            jType = basFileN.Nenkan(basFileN.workNenIndex).intJigen(gX)
                            If jType = 0 And workJIgen(0) = 6 Or jType = 1 And workJIgen(1) = 6 Or jType = 2 And workJIgen(2) = 6 Or jType = 3 And workJIgen(2) = 6 Or jType = 9 Then
                                If PD = 1 Then
                                    CNUM = basFileN.strCNUM(KOMA(komaIndex).intCnum)
                                    TNUM = basFileN.strTNUM(KOMA(komaIndex).intTnum)
                                    LNUM = basFileN.strLNUM(KOMA(komaIndex).intLnum)
                                    RNUM = 0
                                    ' Accepts a class number between RM and c2 in either order,
                                    ' i.e. 1 to ClassCount.
                                    If CNUM <= RM And CNUM >= c2 Or CNUM >= RM And CNUM <= c2 Then
                                        ' AndAlso binds tighter than OrElse: without class
                                        ' selection every class passes; with it, a class must lie
                                        ' inside GtprnSelectClass and have FLG = 1.
                                        If Not isClass OrElse CNUM < basFileN.GtprnSelectClass.Length AndAlso basFileN.GtprnSelectClass(CNUM).FLG = 1 Then
                                            tara = True
                                        Else
                                            tara = False
                                        End If
                                        If tara Then
                                            ' Types 2 and 3 are set lessons whose set number is
                                            ' the hundreds part of intNum, e.g. 1203 gives 12;
                                            ' their lesson, room and teacher come from the set
                                            ' tables.
                                            If KOMA(komaIndex).intType = 2 Or KOMA(komaIndex).intType = 3 Then
                                                SetNo = CShort(Int(KOMA(komaIndex).intNum / 100))
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).CNUM = CNUM
                                                ' GintInputType 0 writes numbers and times, 1 only
                                                ' lesson, teacher and room numbers, 2 only times.
                                                If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 1 Then
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).Lnum(gX) = basFileN.strSLNUM(SetNo)
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).Rnum(gX) = basFileN.strSRNUM(SetNo)
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).Tnum(gX) = basFileN.strSTNUM(SetNo)
                                                End If
                                                If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 2 Then
                                                    ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateFrom
                                                    ' The record's own year, month and day are combined
                                                    ' with the template's time of day, so a template
                                                    ' start of 09:50 becomes 09:50 on that day.
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).DateJigenFromTo(gX).DateFrom = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                                    ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateTo
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).DateJigenFromTo(gX).DateTo = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                                End If
                                                OBICNT = 1
                                            Else
                                                ' A single lesson takes its lesson and teacher
                                                ' numbers from the KOMA entry and room 0.
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).CNUM = CNUM
                                                If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 1 Then
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).Lnum(gX) = LNUM
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).Tnum(gX) = TNUM
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).Rnum(gX) = RNUM
                                                End If
                                                If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 2 Then
                                                    ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateFrom
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).DateJigenFromTo(gX).DateFrom = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                                    ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateTo
                                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(CNUM).DateJigenFromTo(gX).DateTo = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                                End If
                                                OBICNT = 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next komaIndex
                Else
                    ' Here the class loop comes first, and each class's lesson is read from its
                    ' definition by week and slot.
                    For classNo = RM To c2
                        ' The band's slot number is split into 8-slot groups; slot 18 gives jj = 3
                        ' and wkDY = 2.
                        jj = Int((basFileN.gintNumobi(workObiNo(LRmax)) - 1) / 8) + 1
                        wkDY = (basFileN.gintNumobi(workObiNo(LRmax)) - 1) Mod 8 + 1
                        PD = 1
                        CNUM = 1
                        ' Finds the definition whose trimmed name equals the class name; the loop
                        ' can stop at the last definition without a match, so the name is compared
                        ' again below.
                        While (Trim(basFileN.strCname(classNo)) <> Trim(定義.Class_Renamed(CNUM).strName)) And (CNUM < 定義.gintClass)
                            CNUM = CNUM + 1
                        End While
                        If (Trim(basFileN.strCname(classNo)) = Trim(定義.Class_Renamed(CNUM).strName)) Then
                            gX = LRmax
                            jType = basFileN.Nenkan(basFileN.workNenIndex).intJigen(gX)
                            ' With workJIgen(2) = 7, the comparison inside the fourth term is
                            ' False, so only jType 1 or 9 pass here as well.
                            If jType = 0 And workJIgen(0) = 6 Or jType = 1 And workJIgen(1) = 6 Or jType = 2 And workJIgen(2) = 6 Or jType And workJIgen(2) = 6 Or jType = 9 Then
                                If PD = 1 Then
                                    ' The selection flag is looked up by the definition index
                                    ' CNUM, while the record is written under classNo.
                                    If Not isClass OrElse CNUM < basFileN.GtprnSelectClass.Length AndAlso basFileN.GtprnSelectClass(CNUM).FLG = 1 Then
                                        tara = True
                                    Else
                                        tara = False
                                    End If
                                    If tara Then
                                        ' The first entry of the slot supplies the lesson number,
                                        ' or 0 when the slot is empty.
                                        SetNo = If(Define2.InClass2020(CNUM).DDHH(jj)(wkDY).IntNumZero > 0, Define2.InClass2020(CNUM).DDHH(jj)(wkDY).IntNKJH_AR(1).intNum, 0)
                                        ' An intHOPT above 29 is handled as a set lesson through
                                        ' the set tables; otherwise lesson, room and teacher come
                                        ' from the JUGYO entry's first CRLT.
                                        If Define2.InClass2020(CNUM).DDHH(jj)(wkDY).IntNumZero > 0 AndAlso Define2.InClass2020(CNUM).DDHH(jj)(wkDY).IntNKJH_AR(1).intHOPT > 29 Then
                                            basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).CNUM = classNo
                                            If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 1 Then
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Lnum(gX) = basFileN.strSLNUM(SetNo)
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Rnum(gX) = basFileN.strSRNUM(SetNo)
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Tnum(gX) = basFileN.strSTNUM(SetNo)
                                            End If
                                            If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 2 Then
                                                ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateFrom
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).DateJigenFromTo(gX).DateFrom = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                                ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateTo
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).DateJigenFromTo(gX).DateTo = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                            End If
                                            OBICNT = 1
                                        Else
                                            basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).CNUM = classNo
                                            If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 1 Then
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Lnum(gX) = basFileN.strLNUM(定義.JUGYO(SetNo).CRLT(0).intL)
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Rnum(gX) = basFileN.strRNUM(定義.JUGYO(SetNo).CRLT(0).intR)
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Tnum(gX) = basFileN.strTNUM(定義.JUGYO(SetNo).CRLT(0).intT)
                                            End If
                                            If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 2 Then
                                                ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateFrom
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).DateJigenFromTo(gX).DateFrom = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                                ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateTo
                                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).DateJigenFromTo(gX).DateTo = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                            End If
                                            OBICNT = 1
                                        End If
                                    End If
                                End If
                            ElseIf jType = 3 Then
                                ' The event name is built from the stored characters and trimmed;
                                ' a blank name becomes "行事".
                                gyo = Trim(New String(basFileN.Nenkan(basFileN.workNenIndex).strGyoji))
                                If gyo = "" Then gyo = "行事"
                                L = 0
                                For op = 1 To basFileN.LessonColumnMax
                                    If basFileN.strLname(op) = gyo Then
                                        L = op
                                        Exit For
                                    End If
                                Next op
                                ' An event name not yet in strLname is appended as a new lesson
                                ' column and the array grown to fit.
                                If L = 0 Then
                                    L = basFileN.LessonColumnMax + 1
                                    basFileN.LessonColumnMax = basFileN.LessonColumnMax + 1
                                    ReDim Preserve basFileN.strLname(L)
                                    basFileN.strLname(L) = gyo
                                End If
                                basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).CNUM = classNo
                                If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 1 Then
                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Lnum(gX) = L
                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Rnum(gX) = 0
                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).Tnum(gX) = 0
                                End If
                                If basFileN.GintInputType = 0 OrElse basFileN.GintInputType = 2 Then
                                    ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateFrom
                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).DateJigenFromTo(gX).DateFrom = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                    ToDate = basFileN.GDateTimeKihon(onYobi2)(gX).DateTo
                                    basFileN.ActualRecords(basFileN.workNenIndex).CL(classNo).DateJigenFromTo(gX).DateTo = New Date(YEARKEY, MONTHKEY, dayKey, ToDate.Hour, ToDate.Minute, ToDate.Second)
                                End If
                            End If
                        End If
                    Next classNo
                End If
            Next LRmax
            ' Advances the shared cursor to the next day slot.
            basFileN.workNenIndex = basFileN.workNenIndex + 1
        Loop
        If OBICNT = 0 Then
            MsgBox("指定の時間割には、取り込む対象の授業がありませんでした", MsgBoxStyle.OkOnly, "対象授業無し")
        End If
        UpdateFlg = 1
        '----------------------------------------------------------------------
        Call SetMousePtr(gintMOUSE_DEFAULT)
    End Sub

    ''' <summary>
    ''' Any text change in a day combo counts as a change.
    ''' </summary>
    Private Sub hinichi_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _hinichi_1.TextChanged, _hinichi_0.TextChanged
        UpdateFlg = 1
    End Sub

    ''' <summary>
    ''' Writes the current day's event, looked up or added as a lesson column like in FormClosing,
    ''' into empty cells for periods c1 to c2 whose workIJigen is 2 or 3. The name is read from
    ''' workNenKan, not Nenkan.
    ''' </summary>
    Private Sub gyojiSET(ByVal c1 As Short, ByVal c2 As Short, ByVal r1 As Short, ByVal r2 As Short)
        Dim cl, i, r As Short
        Dim gyo As String = Trim(New String(basFileN.workNenKan(basFileN.workNenIndex).strGyoji))
        If gyo = "" Then gyo = "行事"
        Dim L As Short
        For i = 1 To basFileN.LessonColumnMax
            If basFileN.strLname(i) = gyo Then
                L = i
                Exit For
            End If
        Next i
        If L = 0 Then
            L = basFileN.LessonColumnMax + 1
            basFileN.LessonColumnMax = basFileN.LessonColumnMax + 1
            ReDim Preserve basFileN.strLname(L)
            basFileN.strLname(L) = gyo
        End If
        For i = c1 To c2
            If basFileN.workIJigen(i) = 2 Or basFileN.workIJigen(i) = 3 Then
                ' Rows are widened to whole pairs and each pair maps to one class: rows 2 to 5
                ' become rows 1 to 6, giving classes 1, 1, 2, 2, 3, 3.
                For r = Int((r1 - 1) / 2) * 2 + 1 To Int((r2 - 1) / 2) * 2 + 2
                    cl = Int((r + 1) / 2)
                    ' Only cells with no lesson (Lnum 0) are filled, so existing lessons are kept.
                    If basFileN.ActualRecords(basFileN.workNenIndex).CL(cl).Lnum(i) = 0 Then
                        basFileN.ActualRecords(basFileN.workNenIndex).CL(cl).Lnum(i) = L
                        basFileN.ActualRecords(basFileN.workNenIndex).CL(cl).CNUM = cl
                        UpdateFlg = 1
                    End If
                Next r
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Stays False until Load finishes, keeping the radio handler from saving while Load checks a
    ''' button.
    ''' </summary>
    Dim sFin As Boolean = False

    ''' <summary>
    ''' Only the button becoming checked acts, so one change saves once; the control name picks
    ''' GintInputType before SaveRegJisseki is called.
    ''' </summary>
    Private Sub RadioBEnterType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioBEnterType2.CheckedChanged, RadioBEnterType1.CheckedChanged, RadioBEnterType0.CheckedChanged
        If sender.Checked = True Then
            If sFin Then
                Select Case sender.Name
                    Case "RadioBEnterType0"
                        GintInputType = 0
                    Case "RadioBEnterType1"
                        GintInputType = 1
                    Case "RadioBEnterType2"
                        GintInputType = 2
                End Select
                Call SaveRegJisseki()
            End If
        End If
    End Sub
End Class
