' Builds and refreshes the print-settings form: Load turns designer controls into indexed arrays,
' sets up the preview document, orders teachers, rooms, lessons and classes for printing, then
' marks the form as ready. The Paint routine copies the saved print settings (reloaded through
' subGetReg) into every control and redraws the preview. LoadFLG and sfin are shared flags that
' keep the Paint routine and the Option1 handler idle until Load has set them. A registry marker
' written during Load and cleared at its end lets the next Load reset the printer if the previous
' one stopped partway. Frame helpers copy a frame's Enabled state onto its child controls, and
' Option2's mouse handlers route clicks to one double-click routine.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.Drawing.Printing

Partial Public Class PrnSet
    Inherits System.Windows.Forms.Form

#Region "Designer部"
    ''' <summary>
    ''' Runs in a fixed order: control arrays must exist before any setting is applied to them,
    ''' LoadFLG and sfin must be set before the Paint routine is called, and the ErrPrinter marker
    ''' is cleared only as the last step.
    ''' </summary>
    Private Sub fmdcPrnSettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        subGetReg(1)

        ' The preview-only controller sends pages to the preview control and not to the printer.
        mdi2020.Instance.pdPrinter.PrintController = New PreviewPrintController
        PicPreview.Document = mdi2020.Instance.pdPrinter

        'TabControl Tag 0
        'プリンタ設定
        Command1 = New System.Windows.Forms.Button() {Nothing, Nothing, Nothing, Nothing, _Command1_4, _Command1_5, _Command1_6}

        ' Nothing entries pad each control array so that an element's index matches its designer
        ' suffix; for example, optSenakuPrn1(54) is _optSenakuPrn1_54 and indexes 0 and 9 hold no
        ' control.
        Command2 = New System.Windows.Forms.Button() {Nothing, _Command2_1, _Command2_2}

        Label8 = New System.Windows.Forms.Label() {_Label8_0, _Label8_1, _Label8_2}

        'OptSen
        OptSen = New System.Windows.Forms.RadioButton() {_OptSen_0, _OptSen_1}

        'Option1
        Option1 = New System.Windows.Forms.RadioButton() {_Option1_0, _Option1_1, _Option1_2}

        'Option2
        Option2 = New System.Windows.Forms.RadioButton() {_Option2_0, _Option2_1, _Option2_2, _Option2_3, _Option2_4, _Option2_5}

        'Option3
        Option3 =
            New System.Windows.Forms.RadioButton() _
                {Nothing, _Option3_1, Nothing, Nothing, _Option3_4, Nothing, _Option3_6, Nothing, _Option3_8}

        'OptionKei
        OptionKei = New System.Windows.Forms.RadioButton() {_OptionKei_0, _OptionKei_1, _OptionKei_2}

        'OptsenM
        OptsenM = New System.Windows.Forms.RadioButton() {_OptsenM_0, _OptsenM_1}

        'ChkCheckBox  Tag0
        'chkCls  Tag1　クラス選択
        chkCls = New System.Windows.Forms.CheckBox() {_chkCls_0, _chkCls_1, _chkCls_2, _chkCls_3}

        'chkLsn　Tag1 授業
        chkLsn = New System.Windows.Forms.CheckBox() {_chkLsn_0, _chkLsn_1, _chkLsn_2, _chkLsn_3}

        'chkRom　Tag1　教室
        chkRom = New System.Windows.Forms.CheckBox() {_chkRom_0, _chkRom_1, _chkRom_2, _chkRom_3}

        'Chktea Tag1 先生
        chkTea = New System.Windows.Forms.CheckBox() {_chkTea_0, _chkTea_1, _chkTea_2, _chkTea_3}

        comPrnSetOK = New System.Windows.Forms.Button() {_comPrnSetOK_0, _comPrnSetOK_1, Nothing, Nothing, _comPrnSetOK_4, _comPrnSetOK_5}

        'LblFontSET Tag1
        lblFontSET = New System.Windows.Forms.Label() {_lblFontSET_0, _lblFontSET_1, _lblFontSET_2, _lblFontSET_3}

        'OptSenakuPrn1 Tag1
        optSenakuPrn1 =
            New System.Windows.Forms.RadioButton() _
                {Nothing, _optSenakuPrn1_1, _optSenakuPrn1_2, _optSenakuPrn1_3, _optSenakuPrn1_4, _optSenakuPrn1_5, _
                 _optSenakuPrn1_6, _optSenakuPrn1_7, _optSenakuPrn1_8, Nothing, _optSenakuPrn1_10, _optSenakuPrn1_11, _optSenakuPrn1_12, _
                 _optSenakuPrn1_13, _
                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                 _optSenakuPrn1_54, _optSenakuPrn1_55, _optSenakuPrn1_56}

        'txtCls(Tag1)
        txtCls = New System.Windows.Forms.Label() {_txtCls_0, _txtCls_1, _txtCls_2, _txtCls_3}

        'txtLsn(Tag1)
        txtLsn = New System.Windows.Forms.Label() {_txtLsn_0, _txtLsn_1, _txtLsn_2, _txtLsn_3}

        'txtRom(Tag1)
        txtRom = New System.Windows.Forms.Label() {_txtRom_0, _txtRom_1, _txtRom_2, _txtRom_3}

        'txtTea(Tag1)
        txtTea = New System.Windows.Forms.Label() {_txtTea_0, _txtTea_1, _txtTea_2, _txtTea_3}

        ' Falls back to a fresh document so the preview control never has a null document.
        If PicPreview.Document Is Nothing Then
            PicPreview.Document = New System.Drawing.Printing.PrintDocument()
        End If

        ' From here on, a failing statement is skipped and the next one runs, so a bad index or
        ' registry call does not stop the load.
        On Error Resume Next
        Dim i As Integer
        Dim j As String = GetSetting("ideaAI2026T", "Print", "ErrPrinter", "")
        ' A marker equal to the current device name means an earlier Load wrote it but never
        ' reached the final SaveSetting that clears it, so the printer is reset to the default
        ' with A4 paper for this profile.
        If Trim(j) = gstrRDevName And gstrRDevName <> "" Then
            gstrRDevName = ""
            gintRPaperSize = PaperKind.A4
            SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "DevName", "")
            SaveSetting("ideaAI2026T", "Print" & gstrPrtReg, "PaperSize", gintRPaperSize)
        ElseIf gstrRDevName <> "" Then
            ' Writes the breadcrumb before the risky work below; it is cleared only at the end of
            ' Load.
            SaveSetting("ideaAI2026T", "Print", "ErrPrinter", CStr(gstrRDevName))
        End If

        Dim m As System.Windows.Forms.Form
        Dim o As Integer
        ' Any of the listed print MDI child windows that are already open are closed before the
        ' settings form takes over.
        For Each m In mdi2020.Instance.MdiChildren
            If "fmdcPrnFrm1" = m.Name Then
                m.Close()
            ElseIf "fmdcPrnFrm2" = m.Name Then
                m.Close()
            ElseIf "fmdcPrnFrm3" = m.Name Then
                m.Close()
            ElseIf "fmdcPrnFrm5" = m.Name Then
                m.Close()
            ElseIf "fmdcNokoriPrn" = m.Name Then
                m.Close()
            ElseIf "fmdcPrnFrm6" = m.Name Then
                m.Close()
            ElseIf "fmdcPrnFrm12" = m.Name Then
                m.Close()
            End If
        Next

        ' LoadFLG stays 0 until the defaults are in place, so any call to fmdcPrnSettei_Paint made
        ' meanwhile returns at once.
        LoadFLG = 0
        Me.Top = 0
        Me.Left = 0
        ' The size is divided by the system font ratio; with a ratio of 1 the width is CInt(12980
        ' / 15) = 865, and with 1.25 it is 692.
        Me.Width = CInt(12980 / 15 / GSngSysFntHRatio)
        Me.Height = CInt(600.0 / GSngSysFntHRatio)

        ' Slot o gets the first teacher whose intPRTJun equals o, and slot 0 counts the slots
        ' filled; with three teachers whose intPRTJun are 2, 3 and 1, the slots hold teachers 3, 1
        ' and 2 and the count is 3.
        ReDim WKintPrnOptTeach(Define.gintTeach + 1)
        For o = 1 To Define.gintTeach
            For i = 1 To Define.gintTeach
                If Define.Teach(i).intPRTJun = o Then
                    WKintPrnOptTeach(o).iJUN = o
                    WKintPrnOptTeach(o).iNum = i
                    WKintPrnOptTeach(o).FLG = 1
                    WKintPrnOptTeach(0).iNum = WKintPrnOptTeach(0).iNum + 1
                    Exit For
                End If
            Next i
        Next o
        ' When no teacher has a print order that matches, the list falls back to the order
        ' teachers were entered, with every teacher marked.
        If Not (WKintPrnOptTeach(0).iNum > 0) Then
            For i = 1 To Define.gintTeach
                WKintPrnOptTeach(i).iJUN = i
                WKintPrnOptTeach(i).iNum = i
                WKintPrnOptTeach(i).FLG = 1
            Next i
            WKintPrnOptTeach(0).iNum = Define.gintTeach
        End If

        ' Rooms use the same ordering and fallback as teachers.
        ReDim WKintPrnOptRoom(Define.gintRoom + 1)
        For o = 1 To Define.gintRoom
            For i = 1 To Define.gintRoom
                If Define.Room(i).intPRTJun = o Then
                    WKintPrnOptRoom(o).iJUN = o
                    WKintPrnOptRoom(o).iNum = i
                    WKintPrnOptRoom(o).FLG = 1
                    WKintPrnOptRoom(0).iNum = WKintPrnOptRoom(0).iNum + 1
                    Exit For
                End If
            Next i
        Next o
        If Not (WKintPrnOptRoom(0).iNum > 0) Then
            For i = 1 To Define.gintRoom
                WKintPrnOptRoom(i).iJUN = i
                WKintPrnOptRoom(i).iNum = i
                WKintPrnOptRoom(i).FLG = 1
            Next i
            WKintPrnOptRoom(0).iNum = Define.gintRoom
        End If

        ' Lessons use the same ordering and fallback.
        ReDim WKintPrnOptLesson(Define.gintLesson + 1)
        For o = 1 To Define.gintLesson
            For i = 1 To Define.gintLesson
                If Define.Lesson(i).intPRTJun = o Then
                    WKintPrnOptLesson(o).iJUN = o
                    WKintPrnOptLesson(o).iNum = i
                    WKintPrnOptLesson(o).FLG = 1
                    WKintPrnOptLesson(0).iNum = WKintPrnOptLesson(0).iNum + 1
                    Exit For
                End If
            Next i
        Next o
        If Not (WKintPrnOptLesson(0).iNum > 0) Then
            For i = 1 To Define.gintLesson
                WKintPrnOptLesson(i).iJUN = i
                WKintPrnOptLesson(i).iNum = i
                WKintPrnOptLesson(i).FLG = 1
            Next i
            WKintPrnOptLesson(0).iNum = Define.gintLesson
        End If

        ' Classes use the same ordering and fallback.
        ReDim WKintPrnOptClass(Define.gintClass + 1)
        For o = 1 To Define.gintClass
            For i = 1 To Define.gintClass
                If Define.Class_Renamed(i).intPRTJun = o Then
                    WKintPrnOptClass(o).iJUN = o
                    WKintPrnOptClass(o).iNum = i
                    WKintPrnOptClass(o).FLG = 1
                    WKintPrnOptClass(0).iNum = WKintPrnOptClass(0).iNum + 1
                    Exit For
                End If
            Next i
        Next o
        If Not (WKintPrnOptClass(0).iNum > 0) Then
            For i = 1 To Define.gintClass
                WKintPrnOptClass(i).iJUN = i
                WKintPrnOptClass(i).iNum = i
                WKintPrnOptClass(i).FLG = 1
            Next i
            WKintPrnOptClass(0).iNum = Define.gintClass
        End If

        ' Preserve keeps earlier selections while the array grows or shrinks to the current number
        ' of lessons; element 0 is then recounted from scratch.
        ReDim Preserve gintPrnOptSentaku(Define.gintSJyugyo + 1)
        gintPrnOptSentaku(0) = 0
        For o = 1 To Define.gintSJyugyo
            If gintPrnOptSentaku(o) = 1 Then
                gintPrnOptSentaku(0) = gintPrnOptSentaku(0) + 1
            End If
        Next o
        ' An empty selection is treated as select-all, so a print is never started with nothing
        ' chosen.
        If gintPrnOptSentaku(0) = 0 Then
            For o = 1 To Define.gintSJyugyo
                gintPrnOptSentaku(o) = 1
            Next o
            gintPrnOptSentaku(0) = Define.gintSJyugyo
        End If

        ' Prefixing "0" makes an empty profile string parse as 0, while "3" becomes "03" and
        ' selects Option2(3).
        Option2(CInt("0" & gstrPrtReg)).Checked = True
        LoadFLG = 1

        ' And binds tighter than Or, so form numbers 0, 31 to 39 and 14 are all replaced with form
        ' 4.
        If prin.gintPrnBANGO = 0 Or prin.gintPrnBANGO >= 31 And prin.gintPrnBANGO <= 39 OrElse prin.gintPrnBANGO = 14 Then
            prin.gintPrnBANGO = 4
            optSenakuPrn1(4).Checked = True
        Else
            optSenakuPrn1(prin.gintPrnBANGO).Checked = True
        End If

        ' Only indexes 1, 4, 6 and 8 hold buttons, and the absolute value lets a negative setting
        ' select the same button as its positive value.
        Option3(Math.Abs(gintPrintSNPP)).Checked = True
        ' Option1_CheckedChanged ignores events until this is set, so Option1 changes made before
        ' this point do not repaint the preview.
        sfin = True
        fmdcPrnSettei_Paint(Me)
        Me.Visible = True
        PicPreview.InvalidatePreview()

        ' The guide text is shown only while MESfmdcPrinSettei is 0; setting it to 1 makes later
        ' loads skip it.
        If Define.MESfmdcPrinSettei = 0 Then
            Define.gstrGuideMES(1) = "印刷設定を行い、プレビューによる確認につづいて印刷を行います。" & vbCr & vbCr &
                "はじめに右上の印刷する帳票をクリックして選択します。" & vbCr & vbCr &
                "必要な項目や印刷のオプションを指定します。" & vbCr & vbCr &
                "下にある「対象の印刷とプレビュー＆印刷」ボタンをクリックして印刷対象の選択と印刷順の設定を行い、" & vbCr &
                "プレビューによる確認のあと印刷を行って下さい"
            Define.gintGuideFLG = 1
            frmAutoReport.Instance.Visible = True
            Define.gintGuideNum = 0
            Define.MESfmdcPrinSettei = 1
        End If

        ' Clearing the marker records that Load finished; if it is still set next time, the
        ' printer reset above runs.
        SaveSetting("ideaAI2026T", "Print", "ErrPrinter", "")
    End Sub
#End Region


    ''' <summary>
    ''' Returns until Load has set LoadFLG. While it copies settings into controls it sets
    ''' forbidprint and disables the preview, then re-enables both, redraws the preview and
    ''' recomputes which controls are enabled.
    ''' </summary>
    Private Sub fmdcPrnSettei_Paint(ByVal eventSender As System.Object)
        If LoadFLG = 0 Then
            Exit Sub
        End If

        forbidprint = True
        PicPreview.Enabled = False

        '印刷設定項目
        For u As Integer = 0 To 5
            ' Each of the six profile buttons takes its caption from its own registry section,
            ' Print0 to Print5; an empty name keeps the designer caption.
            Dim s As String = GetSetting("ideaAI2026T", "Print" & CStr(u), "SetteiName", "")
            If s <> "" Then
                Option2(u).Text = Trim(s)
                ' CSng(True) is -1, so a name of 7 characters gives 8 pt, 8 characters give 7 pt,
                ' and 9 or more give 6.5 pt.
                Option2(u).Font =
                    NFontSize(Option2(u).Font, 9.0! + CSng(VB.Len(Trim(s)) > 6.0!) + CSng(VB.Len(Trim(s)) > 7.0!) +
                              CSng(VB.Len(Trim(s)) > 8.0!) * 0.5!)
            End If
        Next

        'プリント設定を取り出す
        subGetReg(1)

        ' The settings are reloaded from the registry on every repaint, so the controls always
        ' show the stored values.
        cmbPrnSet1.SelectedIndex = gintRPriterTateyo
        cmbPrnSet3.SelectedIndex = gintRPriterYokoyo

        CheckBitSmaller.CheckState = GintPrintBitSmall
        ' The combo stores the percentage removed; a factor of 0.85 becomes "15". The item is
        ' selected only if the list contains that value.
        If ComboBitSmaller.Items.Contains(CInt((1 - GSngPrintBitSmaller) * 100).ToString) Then _
            ComboBitSmaller.SelectedItem = CInt((1 - GSngPrintBitSmaller) * 100).ToString
        lblFontSET(0).Text = gstrRFontName
        If gintRFontSize Mod 1 = 0 Then
            lblFontSET(3).Text = CInt(gintRFontSize).ToString & " ポイント"
        Else
            lblFontSET(3).Text = CStr(gintRFontSize).ToString & " ポイント"
        End If
        mdi2020.Instance.CmnDialogFont.Font = New System.Drawing.Font(gstrRFontName, gintRFontSize)
        ' Each style bit is kept only where the matching stored flag has that bit set after
        ' conversion to a number, so a flag of -1 turns the style on and 0 turns it off.
        mdi2020.Instance.CmnDialogFont.Font =
            New System.Drawing.Font(mdi2020.Instance.CmnDialogFont.Font,
                                    CType(FontStyle.Bold And gstrRFontBold Or FontStyle.Italic And gstrRFontItalic Or
                                          FontStyle.Strikeout And gstrRFontStrike Or FontStyle.Underline And gstrRFontLine,
                                          System.Drawing.FontStyle))
        lblFontSET(1).Text = CStr(gstrRDevName)

        Dim pz As New Drawing.Printing.PaperSize
        pz.RawKind = gintRPaperSize
        ' Looks up the stored paper kind among the paper sizes the current printer offers; if none
        ' matches, the paper label keeps its previous text, and if the lookup throws, the label
        ' reads user-defined size.
        If gintRPaperSize <> Drawing.Printing.PaperKind.Custom Then
            Try
                For Each pzk As Drawing.Printing.PaperSize In mdi2020.Instance.CmnDialogPrint.PrinterSettings.PaperSizes
                    If pzk.RawKind = gintRPaperSize Then
                        mdi2020.Instance.CmnDialogPrint.PrinterSettings.DefaultPageSettings.PaperSize.RawKind =
                            gintRPaperSize
                        lblFontSET(2).Text = yoshiName(gintRPaperSize)
                    End If
                Next
            Catch ex As Exception
                lblFontSET(2).Text = "ユーザー定義のサイズ"
            End Try
        Else
            lblFontSET(2).Text = "ユーザー定義のサイズ"
        End If

        ' Values outside 0 to 2 fall back to the first option, so the index into the three-button
        ' array stays in range.
        If gintprnRYAKU >= 0 And gintprnRYAKU <= 2 Then
            Option1(gintprnRYAKU).Checked = True
        Else
            Option1(0).Checked = True
        End If


        intLetters = gintLetters

        OptSen(gintSenflg).Checked = True
        ChkScls.CheckState = gintSenClsflg
        OptsenM(gintSenMeiflg).Checked = True
        ' The OptsenM choices can be used only when OptSen(1) is selected.
        If OptSen(1).Checked = True Then
            ChkScls.Enabled = True
            OptsenM(0).Enabled = True
            OptsenM(1).Enabled = True
        Else
            ChkScls.Enabled = True
            OptsenM(0).Enabled = False
            OptsenM(1).Enabled = False
        End If

        CheckSIZE.CheckState = gintPageSizeFlg
        gintPageSizeFlg2 = gintPageSizeFlg
        chkHaBaSize.CheckState = gintWidthSizeFlg
        gintFileflg = 0
        ChkTate.CheckState = gintTateFlg

        ' The print-all option can be used only while ChkTate is unchecked.
        If ChkTate.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            CheckPrnALL.Enabled = True
        Else
            CheckPrnALL.Enabled = False
        End If

        CheckPrnALL.CheckState = gintPRNALLFLG
        CheckKaku.CheckState = gintPRNStarFLG
        ChkNaname.CheckState = gintPrintNaname '08/07/22

        CheckLCNT.CheckState = Define.gintLCNT
        CheckItte.CheckState = gintIttePrintFLG

        'クラスの追加部分
        For u As Integer = 0 To 3
            chkCls(u).Enabled = False

            ' The flag arrays are 1-based, so slot u shows gintCPflg(u + 1); a value of 0 leaves
            ' the slot with no text and unchecked.
            If gintCPflg(u + 1) <> 0 Then
                txtCls(u).Text = CStr(gintCPflg(u + 1))
                chkCls(u).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtCls(u).Text = ""
                chkCls(u).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            chkCls(u).Enabled = True
        Next u
        ClsPaint()

        '先生の追加部分
        For u As Integer = 0 To 3
            chkTea(u).Enabled = False

            ' Teachers use the same slot mapping as classes.
            If gintTPflg(u + 1) <> 0 Then
                txtTea(u).Text = CStr(gintTPflg(u + 1))
                chkTea(u).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtTea(u).Text = ""
                chkTea(u).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            chkTea(u).Enabled = True
        Next u
        TeaPaint()

        '教室の追加部分
        For u As Integer = 0 To 3
            chkRom(u).Enabled = False

            ' Rooms use the same slot mapping.
            If gintRPflg(u + 1) <> 0 Then
                txtRom(u).Text = CStr(gintRPflg(u + 1))
                chkRom(u).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtRom(u).Text = ""
                chkRom(u).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            chkRom(u).Enabled = True
        Next u
        RomPaint()

        '授業の追加部分
        For u As Integer = 0 To 3
            chkLsn(u).Enabled = False

            ' Lessons use the same slot mapping.
            If gintLPflg(u + 1) <> 0 Then
                txtLsn(u).Text = CStr(gintLPflg(u + 1))
                chkLsn(u).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                txtLsn(u).Text = ""
                chkLsn(u).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            chkLsn(u).Enabled = True
        Next u
        LsnPaint()

        '文字数の追加部分
        TextLetter.Text = Trim(CStr(gintLetters))
        OptionKei(gintPrintKei).Checked = True
        TextKeiMulti.Text = Trim(CStr(gintPrintKeiMulti))
        CheckKeiN.CheckState = gintPrintKeiN
        CheckKeiL.CheckState = gintPrintKeiL
        ''窓枠
        gintPrintEView = 1
        If gintPrintEViewZoom > 0 Then
            CheckZoom.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckZoom.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' The ChangeHn box is checked only when another file is being compared and the selected
        ' form is 54, 55 or 56.
        If Define.GintCompareAnotherFile > 0 Then
            Select Case prin.gintPrnBANGO
                Case 54 To 56
                    CheckB_ChangeHn.CheckState = System.Windows.Forms.CheckState.Checked
                Case Else
                    CheckB_ChangeHn.CheckState = System.Windows.Forms.CheckState.Unchecked
            End Select
        Else
            CheckB_ChangeHn.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' A ratio of 0 or less leaves the text box with whatever text it already had.
        If GSngPrintExpandHorizontalRatio > 0 Then TextBExpandHorizontal.Text = GSngPrintExpandHorizontalRatio.ToString
        If GSngPrintExpandVerticalRatio > 0 Then TextBExpandVertical.Text = GSngPrintExpandVerticalRatio.ToString
        If GintPrintExpandVH > 0 Then
            CheckB_ExpandVH.CheckState = CheckState.Checked
        Else
            CheckB_ExpandVH.CheckState = CheckState.Unchecked
        End If

        If GintPrintLegacyMode > 0 Then
            CheckB_LegacyMode.CheckState = CheckState.Checked
        Else
            CheckB_LegacyMode.CheckState = CheckState.Unchecked
        End If

        ' The three zoom buttons follow the zoom check box and are enabled only when zoom is on.
        If CheckZoom.CheckState <> 0 Then
            Command1(4).Enabled = True
            Command1(5).Enabled = True
            Command1(6).Enabled = True
        Else
            Command1(4).Enabled = False
            Command1(5).Enabled = False
            Command1(6).Enabled = False
        End If

        PicPreview.Enabled = True

        ' The width is set again with the same formula Load uses, so the form returns to the same
        ' size after each repaint.
        Me.Width = CInt(12980 / 15 / GSngSysFntHRatio)
        forbidprint = False

        PicPreView_Paint(Me)
        sEnblCtrl()
    End Sub

    ''' <summary>
    ''' Saves through subUNLoadSetteiTOnly first and subSetPrinterReg second.
    ''' </summary>
    Private Sub fmdcPrnSettei_FormClosing(ByVal eventSender As System.Object,
                                          ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        subUNLoadSetteiTOnly()
        subSetPrinterReg()
    End Sub

    ''' <summary>
    ''' Frame4_SET, Frame5_SET, Frame8_SET and Frame9_SET each copy their frame's Enabled state onto
    ''' all four check boxes in the frame.
    ''' </summary>
    Private Sub Frame4_SET()
        chkTea(0).Enabled = Frame4.Enabled
        chkTea(1).Enabled = Frame4.Enabled
        chkTea(2).Enabled = Frame4.Enabled
        chkTea(3).Enabled = Frame4.Enabled
    End Sub

    Private Sub Frame5_SET()
        chkCls(0).Enabled = Frame5.Enabled
        chkCls(1).Enabled = Frame5.Enabled
        chkCls(2).Enabled = Frame5.Enabled
        chkCls(3).Enabled = Frame5.Enabled
    End Sub

    Private Sub Frame8_SET()
        chkRom(0).Enabled = Frame8.Enabled
        chkRom(1).Enabled = Frame8.Enabled
        chkRom(2).Enabled = Frame8.Enabled
        chkRom(3).Enabled = Frame8.Enabled
    End Sub

    Private Sub Frame9_SET()
        chkLsn(0).Enabled = Frame9.Enabled
        chkLsn(1).Enabled = Frame9.Enabled
        chkLsn(2).Enabled = Frame9.Enabled
        chkLsn(3).Enabled = Frame9.Enabled
    End Sub

    ''' <summary>
    ''' Also copies the frame's Enabled state onto the letter-count text box, so its three options
    ''' and the box turn on and off together.
    ''' </summary>
    Private Sub Frame7_SET()
        Option1(0).Enabled = Frame7.Enabled
        Option1(1).Enabled = Frame7.Enabled
        Option1(2).Enabled = Frame7.Enabled
        TextLetter.Enabled = Frame7.Enabled
    End Sub

    ''' <summary>
    ''' The three options, the multiplier box and both check boxes follow Frame13's Enabled state.
    ''' </summary>
    Private Sub Frame13_SET()
        OptionKei(0).Enabled = Frame13.Enabled
        OptionKei(1).Enabled = Frame13.Enabled
        OptionKei(2).Enabled = Frame13.Enabled
        TextKeiMulti.Enabled = Frame13.Enabled
        CheckKeiN.Enabled = Frame13.Enabled
        CheckKeiL.Enabled = Frame13.Enabled
    End Sub


    'UPGRADE_WARNING: "Change" イベント は Hbar.Change に更新されました。
    Private Sub Hbar_Change(ByVal newScrollValue As Integer)
        ' Shifts the preview left by twice the scroll value divided by 15; a value of 150 sets
        ' Left to -20.
        PicPreview.Left = CInt(1 / 15 * -(newScrollValue * 2.0))
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles _Option1_2.CheckedChanged, _Option1_1.CheckedChanged, _Option1_0.CheckedChanged
        ' Both the button being checked and the one being cleared raise this event; only the
        ' checked one, whose Tag is its index, updates gintprnRYAKU.
        If Not sfin Then
            Exit Sub
        End If
        If eventSender.Checked Then
            '印刷のフォント

            Dim Index As Integer = eventSender.Tag
            gintprnRYAKU = Index
            PicPreView_Paint(Me)

            PicPreview.InvalidatePreview()
        End If
    End Sub

    Private Sub Option2_MouseDoubleClick(ByVal eventSender As System.Object,
                                         ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
        Handles _Option2_5.MouseDoubleClick, _Option2_4.MouseDoubleClick, _Option2_3.MouseDoubleClick,
                _Option2_2.MouseDoubleClick, _Option2_1.MouseDoubleClick, _Option2_0.MouseDoubleClick
        ' The button's Tag supplies the profile index passed to Option2_DblClick.
        Dim Index As Integer = eventSender.Tag
        Option2_DblClick(Index)
    End Sub


    Private Sub Option2_MouseClick(sender As Object, e As MouseEventArgs) _
        Handles _Option2_5.MouseClick, _Option2_4.MouseClick, _Option2_3.MouseClick,
                _Option2_2.MouseClick, _Option2_1.MouseClick, _Option2_0.MouseClick

        ' The static flag is shared by all six buttons; during the inner DoEvents a second click
        ' that is handled re-entrantly sees yw as True and counts as a double click, and e.Clicks
        ' = 2 covers a double click reported directly.
        System.Windows.Forms.Application.DoEvents()
        Static yw As Boolean = False
        If yw Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            yw = False
        Else
            yw = True
            System.Windows.Forms.Application.DoEvents()
            yw = False
        End If
    End Sub

    Private Sub Option2_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles _Option2_5.MouseDown, _Option2_4.MouseDown, _Option2_3.MouseDown,
                _Option2_2.MouseDown, _Option2_1.MouseDown, _Option2_0.MouseDown
        ' Handles MouseDown with the same re-entrant double-click test, using its own static flag
        ' yz.
        System.Windows.Forms.Application.DoEvents()
        Static yz As Boolean = False
        If yz Or e.Clicks = 2 Then
            Option2_MouseDoubleClick(sender, e)
            yz = False
        Else
            yz = True
            System.Windows.Forms.Application.DoEvents()
            yz = False
        End If
    End Sub
End Class
