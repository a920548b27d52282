' Sets up a new yearly record: loads the calendar options from saved settings, takes a timetable
' file and a school year, and on OK checks both before rebuilding the shared year data, reading
' the file and opening the report window. The checkbox handlers write their options to saved
' settings as soon as they change, so the options persist even when the dialog is cancelled. The
' buttons only set endType and close the form. FormClosing reads endType and does all the real
' work.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class frmSinki
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds 0 until a button is pressed, 1 for OK and 2 for cancel. FormClosing branches on this
    ''' value.
    ''' </summary>
    Dim endType As Short

    Private Sub CheckObi_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckObi.CheckStateChanged
        gintObiflg = CheckObi.CheckState
    End Sub

    Private Sub CheckB_Doyoubi_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckB_Doyoubi.CheckStateChanged
        If CheckB_Doyoubi.CheckState = System.Windows.Forms.CheckState.Checked Then
            basFileN.GintNoDoyoubi = 1
        Else
            basFileN.GintNoDoyoubi = 0
        End If
        ' Saved immediately rather than on OK, so cancelling the dialog does not undo it.
        SaveSetting(gconstCyviBexRegName, "CALENDAR", "NoDoyoubi", CStr(basFileN.GintNoDoyoubi))
    End Sub

    Private Sub ComOkCan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _ComOkCan_0.Click, _ComOkCan_1.Click, _ComOkCan_2.Click
        ' The three buttons share this handler and are told apart by their Tag values 0, 1 and 2.
        Select Case CShort(eventSender.Tag)
            Case 0 'ＯＫ
                endType = 1
                Me.Close()
            Case 1 'キャンセル
                endType = 2
                Me.Close()
            Case 2 '参照
                Dim wkTextPFile As String
                ' Kept so that an empty result from the path picker restores the previous file
                ' instead of blanking the box.
                wkTextPFile = txtJikanFile.Text
                txtJikanFile.Text = NstrGetPathName(gconstFileoutOpen)
                If txtJikanFile.Text = "" Then
                    txtJikanFile.Text = wkTextPFile
                    Exit Sub
                End If
        End Select
    End Sub
    Private Sub frmSinki_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        basFileN.GintNoJPNHoliday = CInt(GetSetting(gconstCyviBexRegName, "CALENDAR", "NOJPNHOLIDAY", "0"))
        basFileN.GintNoDoyoubi = CInt(GetSetting(gconstCyviBexRegName, "CALENDAR", "NoDoyoubi", "0"))
        ' Option Strict Off lets the stored string convert implicitly to the flag's type.
        gintObiflg = (GetSetting(gconstCyviBexRegName, "Print", "Obiflg", CStr(0)))

        If basFileN.GintNoJPNHoliday > 0 Then
            CheckB_NoJPNHOLIDAY.CheckState = 1
        Else
            CheckB_NoJPNHOLIDAY.CheckState = 0
        End If

        If basFileN.GintNoDoyoubi > 0 Then
            CheckB_Doyoubi.CheckState = 1
        Else
            CheckB_Doyoubi.CheckState = 0
        End If

        Call CenterToParent()

        frmReport.Visible = False
        txtJikanFile.Text = gstrJikanFile
        ' A stored year is reused only if it lies in 1901–2099, the same range nendoCHK enforces.
        ' Otherwise the current year is shown.
        If gintNENDO >= 1901 And gintNENDO < 2100 Then
            txtNendo.Text = Str(gintNENDO)
        Else
            txtNendo.Text = Format(Today, "yyyy")
        End If

        CheckObi.Checked = gintObiflg > 0
    End Sub

    Private Sub frmSinki_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intRtc As Short
        Select Case endType
            Case 0
                ' Reached only when the form closes without a button, since endType is still 0.
                ' Yes continues as OK, No closes without saving, and Cancel keeps the form open.
                intRtc = MsgBox("設定内容を保存しますか？", MsgBoxStyle.YesNoCancel, "年間実績の設定")
                Select Case intRtc
                    Case MsgBoxResult.Yes
                        endType = 1
                    Case MsgBoxResult.No
                        endType = 2
                    Case MsgBoxResult.Cancel
                        eventArgs.Cancel = True
                        Exit Sub
                End Select
        End Select


        If endType = 2 Or endType = 0 Then Exit Sub


        ' Each failed check cancels the close so the user can correct the input. The checker has
        ' already moved focus to the offending control.
        intRtc = nendoCHK()
        If intRtc = 0 Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        intRtc = filenameCHK()
        If intRtc = 0 Then
            eventArgs.Cancel = True
            Exit Sub
        End If
        gstrJikanFile = txtJikanFile.Text

        gintNENDO = CShort(txtNendo.Text)

        SetMousePtr(gintMOUSE_HOURGLASS)


        ' Indexes 0 to 366 give 367 slots, enough for every day of a leap year. Each element is
        ' initialised before any data is read.
        ReDim Nenkan(366)
        ReDim ActualRecords(366)
        Dim wkCount As Integer
        For wkCount = 0 To 366
            Nenkan(wkCount).Initialize()
            ActualRecords(wkCount).Initialize()
        Next


        '//２重処理防止対応 カウンタをクリアする！
        gintCMAX = 0
        gintLMAX = 0
        gintTMAX = 0
        gintSMAX = 0
        gintKMAX = 0
        ClassCount = 0
        LessonColumnMax = 0
        TeacherCount = 0
        gintHMAX = 0
        gintDMAX = 0

        strOBIflg = ""
        If gintObiflg = 1 Then
            strOBIflg = "帯"
        End If

        gstrDataFileName = gstrJikanFile
        gstrDESTPATH = gstrJikanFile

        Call frmMsg.Show()
        frmMsg.Width = 298 / GSngSysFntHRatio
        frmMsg.Height = 140 / GSngSysFntHRatio

        frmMsg.lblMessage.Text = gstrDESTPATH + "を読み込み中です"
        frmMsg.Refresh()
        ' The match ignores case and can occur anywhere in the name. Such files go to fileout with
        ' IDEFLG 0, and every other file goes to FunGetIdeFileJ with IDEFLG 1.
        If InStr(1, gstrDataFileName, ".idd", 1) > 0 Then
            IDEFLG = 0
            fileout.subGetNewFile()
        Else
            IDEFLG = 1
            Call FunGetIdeFileJ(gstrDataFileName)
        End If

        If Not Class_Renamed Is Nothing _
        AndAlso Class_Renamed.Length > 0 Then
            ' Trims each class name and leaves empty names empty. strCname is rebuilt only when
            ' classes were read, so otherwise it keeps its earlier contents.
            strCname = Array.ConvertAll(Class_Renamed, Function(wkinside) If(wkinside.strName <> "", Trim(wkinside.strName), ""))
        End If

        Call subNameSET()
        Call frmMsg.Close()

        Call subCALSET(gintNENDO)

        ' Marks all twelve months for calculation.
        For wkCount = 1 To 12
            gintKeisan(wkCount) = 1
        Next wkCount

        ' The reporting period runs from day 01 of the first entry of gstrNENGETU to day 31 of the
        ' twelfth.
        PeriodStart = gstrNENGETU(1)
        PeriodStartDay = "01"
        PeriodEnd = gstrNENGETU(12)
        PeriodEndDay = "31"

        Call menuoptNewOk()

        With fmdiNenkan
            ' StrConv with vbWide and locale 1041 renders the year in full-width digits, so 2024
            ' becomes ２０２４.
            .Text = "サンプルのAI時間割 年間実績：" + VB.StrConv(CStr(gintNENDO), vbWide, 1041) + "年度の実績　 (新規)"
        End With
        gstrNDestName = ""
        SetMousePtr(gintMOUSE_DEFAULT)
        If frmReport.Visible = True Then
            frmReport.Close()
            frmReport.Show()
        Else
            frmReport.Show()
        End If
    End Sub
    Private Function filenameCHK() As Short
        ' Returns -1 when both checks pass and 0 on the first failure. The caller tests only for
        ' 0.
        filenameCHK = -1
        If txtJikanFile.Text = "" Then
            MsgBox("参照ボタンをクリックして、時間割ファイルを入力してください", 16, "年間実績の設定（入力エラー）")
            _ComOkCan_2.Focus()
            filenameCHK = 0
            Exit Function
        End If

        If FileExists(txtJikanFile.Text) = False Then
            MsgBox("入力された時間割ファイルが見つかりません", 16, "年間実績の設定（入力エラー）")
            _ComOkCan_2.Focus()
            filenameCHK = 0
            Exit Function
        End If

        Exit Function
    End Function
    ''' <summary>
    ''' Returns a Boolean inside an Object. When the caller assigns it to a Short, True becomes -1
    ''' and False becomes 0, so the caller's 0 test catches a failure.
    ''' </summary>
    Private Function nendoCHK()
        ' If CInt overflows on a numeric but huge entry, execution resumes with wkYear still 0.
        ' The range check then rejects the entry.
        On Error Resume Next
        Dim rc As Object
        rc = True
        Dim wkYear As Integer

        If txtNendo.Text = "" Then
            MsgBox("年度を西暦４桁(1901～2099)で入力してください", 16, "年間実績の設定（入力エラー）")
            txtNendo.Focus()
            rc = False
            nendoCHK = rc
            Exit Function
        End If

        If IsNumeric(Trim(txtNendo.Text)) = False Then
            MsgBox("年度を西暦４桁(1901～2099)で入力してください", 16, "年間実績の設定（入力エラー）")
            txtNendo.Focus()
            rc = False
            nendoCHK = rc
            Exit Function
        End If

        wkYear = CInt(txtNendo.Text)
        If wkYear < 1901 Or wkYear > 2099 Then
            MsgBox("年度を西暦４桁(1901～2099)で入力してください", 16, "年間実績の設定（入力エラー）")
            txtNendo.Focus()
            rc = False
            nendoCHK = rc
            Exit Function
        End If

        Err.Clear()

        nendoCHK = rc
    End Function

    Private Sub CheckB_NoJPNHOLIDAY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckB_NoJPNHOLIDAY.CheckedChanged
        ' Stores the raw CheckState: 1 when checked, 0 when unchecked.
        basFileN.GintNoJPNHoliday = CheckB_NoJPNHOLIDAY.CheckState
        SaveSetting(gconstCyviBexRegName, "CALENDAR", "NOJPNHOLIDAY", CStr(basFileN.GintNoJPNHoliday))
    End Sub

End Class
