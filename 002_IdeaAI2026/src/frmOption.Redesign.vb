' Redesign copies the program's global option variables into the option form's controls, and it
' refreshes only the controls on whichever tab of TabOptions is selected. Many globals use a sign
' convention: a positive value means the option is on, and a zero or negative value means off,
' with the magnitude kept for the text boxes. The first tab also normalises some globals as it
' loads them (the sign of gintONAJI, the range of gintSIKO, a zero gintOPT1JKN), applies the
' band-mode lockdown and lays out the hidden overlay panels and the grdABC header. On closing, any
' open combo edits and the CL/TE panel are finished before subSetOptReg stores the settings, and
' the repaint runs last.
Option Strict Off
Option Explicit On
Partial Public Class frmOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on the selected tab and touches no controls on the other tabs, so it must be
    ''' called again whenever the user switches tabs.
    ''' </summary>
    Public Sub Redesign()
        ' Holds the exact gintSIKO value while it is temporarily snapped to a radio-button index
        ' in the Case Else branch.
        Dim bsk As Integer

        'オプション状態
        If Me.TabOptions.SelectedTab Is TabKoma Then
            ' Band mode counts as off when either the checkbox is unchecked or gintOBIFLG is not
            ' positive. CheckObi is read here before it is refreshed from gintOBIFLG further down,
            ' so this test uses the checkbox's current on-screen state.
            If CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked OrElse gintOBIFLG <= 0 Then
                TextObi.Enabled = False
                CheckNIDOBI.Enabled = False
                ' Turns a band-mode negative value back to positive with the same magnitude, so
                ' the earlier choice returns; for example, -1 becomes 1.
                gintONAJI = System.Math.Abs(gintONAJI)
                CheckABC.Enabled = True
                CheckAfterCL_AB.Enabled = True
                CheckAfterTE_AB.Enabled = True
                CheckNIDO.Enabled = True
                ' With Option Strict Off the integer is taken as a CheckState: 0 is Unchecked, 1
                ' is Checked and 2 is Indeterminate. The same holds for the other
                ' integer-to-CheckState assignments below.
                CheckNIDO.CheckState = gintONAJI
                ' These two are enabled only when gintONAJI is positive. Nothing here disables
                ' them for zero; the gintONAJI = 0 test further down does that.
                If gintONAJI > 0 Then
                    CheckNIDOJS.Enabled = True
                    CheckNIDOSEN.Enabled = True
                End If
                CheckNoOverHiruyasumi.CheckState = GintNoOverHiruyasumi

                CheckNoTndm.CheckState = gintNoTndm
                CheckJIKAN.Enabled = True
                TextDAY.Enabled = True
                CheckREN.Enabled = True
                TextRen.Enabled = True
                CheckRENBRK.Enabled = True
                Check1Jikan.Enabled = True
                CheckNoTndm.Enabled = True
                Text1JKN.Enabled = True
                Check1JKin.Enabled = True
                CheckGOZEN.Enabled = True
                CheckCLREN.Enabled = True
                CheckNARABI.Enabled = True
                Label2(0).Enabled = True
                Label2(1).Enabled = True
                CheckNoOverHiruyasumi.Enabled = True
            Else
                TextObi.Enabled = True
                CheckNIDOBI.Enabled = True
                gintONAJI = -System.Math.Abs(gintONAJI)
                ' Unlike gintONAJI, these flags are zeroed rather than negated, so their previous
                ' values are lost and are not restored when band mode is turned off.
                gintTCLSRen = 0 '帯クラス連続確認  1.10.1.1   2012.02.28
                CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked

                CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckNoOverHiruyasumi.CheckState = System.Windows.Forms.CheckState.Unchecked
                GintNoOverHiruyasumi = 0
                gintNoTndm = 0
                gintABC = 0
                CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckABC.Enabled = False
                CheckAfterCL_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterCL_AB.Enabled = False
                CheckAfterTE_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterTE_AB.Enabled = False
                ButtonAfterCL_AB.Enabled = False
                ButtonAfterTE_AB.Enabled = False
                CommandABC.Enabled = False
                CheckNIDO.Enabled = False
                CheckNIDOJS.Enabled = False
                CheckNIDOSEN.Enabled = False
                CheckJIKAN.Enabled = False
                CheckNoTndm.Enabled = False
                TextDAY.Enabled = False
                CheckREN.Enabled = False
                TextRen.Enabled = False
                CheckRENBRK.Enabled = False
                Check1Jikan.Enabled = False
                Text1JKN.Enabled = False
                Check1JKin.Enabled = False
                CheckGOZEN.Enabled = False
                CheckCLREN.Enabled = False
                CheckNARABI.Enabled = False
                Label2(0).Enabled = False
                Label2(1).Enabled = False
                CheckNoOverHiruyasumi.Enabled = False
            End If
            ' Command3 is only ever shown here, never hidden, so once made visible it stays
            ' visible for the life of the form.
            If gintUsers = 5 Then
                Me.Command3.Visible = True
            End If

            ' 1.09.0.1   2011.08.21
            '時数の範囲外対応
            If gintSIKO < 2 Then
                ' Clamps gintSIKO to 2..18, for example 25 becomes 18 and 0 becomes 2, so that the
                ' Option1 indexing below stays within the buttons it uses.
                gintSIKO = 2
            ElseIf gintSIKO > 18 Then
                gintSIKO = 18
            End If

            ' Option1 is indexed by the value itself, and only 2, 6, 10, 15 and 18 are used as
            ' indexes. Any other value checks the button just below it: for 8, bsk keeps 8,
            ' Option1(6) is checked and gintSIKO goes back to 8; 3 maps to Option1(2) and 16 to
            ' Option1(15).
            Select Case gintSIKO
                Case 2, 6, 10, 15, 18
                    Option1(gintSIKO).Checked = True
                Case Else
                    '時数の帯コマ対応
                    bsk = gintSIKO
                    If gintSIKO < 2 Then
                        gintSIKO = 2
                    ElseIf gintSIKO <= 6 Then
                        gintSIKO = 2
                    ElseIf gintSIKO <= 10 Then
                        gintSIKO = 6
                    ElseIf gintSIKO <= 15 Then
                        gintSIKO = 10
                    ElseIf gintSIKO <= 18 Then
                        gintSIKO = 15
                    End If

                    Option1(gintSIKO).Checked = True

                    ' Restores the exact value so the track bar below shows, for example, 8 rather
                    ' than the snapped 6.
                    gintSIKO = bsk
            End Select
            ' TrackBar.Value throws ArgumentOutOfRangeException outside Minimum..Maximum, so an
            ' out-of-range value leaves the bar where it was.
            If gintSIKO <= TrackBar_ginstSIKO.Maximum AndAlso gintSIKO >= TrackBar_ginstSIKO.Minimum Then
                TrackBar_ginstSIKO.Value = gintSIKO
            End If
            ' These lines re-check boxes from the globals, which can undo the band-mode unchecking
            ' done above: gintABC was zeroed there, but GintAfter_CLAB and GintAfter_TEAB were
            ' not.
            CheckABC.CheckState = gintABC
            CheckAfterCL_AB.CheckState = GintAfter_CLAB
            CheckAfterTE_AB.CheckState = GintAfter_TEAB

            ' The companion buttons follow the flags only when a flag is exactly 1; any other
            ' value, including 2, leaves the button disabled.
            If gintABC = 1 Then
                CommandABC.Enabled = True
            Else
                CommandABC.Enabled = False
            End If

            If GintAfter_CLAB = 1 Then
                ButtonAfterCL_AB.Enabled = True
            Else
                ButtonAfterCL_AB.Enabled = False
            End If

            If GintAfter_TEAB = 1 Then
                ButtonAfterTE_AB.Enabled = True
            Else
                ButtonAfterTE_AB.Enabled = False
            End If

            CheckNoTndm.CheckState = gintNoTndm
            ' Abs makes the box show the stored choice even while band mode holds gintONAJI
            ' negative.
            CheckNIDO.CheckState = System.Math.Abs(gintONAJI)
            CheckNIDOJS.CheckState = gintONAJIJS
            CheckNIDOSEN.CheckState = gintONAJIJSEN

            ' While gintOBIFLG is positive, this repeats the band-mode unchecking and disabling,
            ' because the assignments just above may have re-checked those boxes from their
            ' globals. Without band mode, CheckNIDOBI is disabled here, and the CheckObi block
            ' below sets it again.
            If gintOBIFLG > 0 Then
                gintABC = 0
                CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckABC.Enabled = False
                CheckAfterCL_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterCL_AB.Enabled = False
                CheckAfterTE_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterTE_AB.Enabled = False
                CommandABC.Enabled = False
                CheckAfterCL_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterCL_AB.Enabled = False
                CheckAfterTE_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterTE_AB.Enabled = False
                ButtonAfterCL_AB.Enabled = False
                ButtonAfterTE_AB.Enabled = False
                CheckNIDO.Enabled = False
                CheckNIDOJS.Enabled = False
                CheckNIDOSEN.Enabled = False
            Else
                CheckNIDOBI.Enabled = False
            End If

            ' A zero gintONAJI leaves the two dependent boxes disabled whatever path was taken
            ' above.
            If gintONAJI = 0 Then
                CheckNIDOJS.Enabled = False
                CheckNIDOSEN.Enabled = False
            End If

            ' The sign of gintOPTMAX drives the checkbox, and the magnitude drives the text: -3
            ' gives an unchecked box, the text "3" and a disabled field.
            If gintOPTMAX > 0 Then
                CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Checked
                TextDAY.Text = gintOPTMAX.ToString()
                TextDAY.Enabled = True
            Else
                CheckJIKAN.CheckState = System.Windows.Forms.CheckState.Unchecked
                TextDAY.Text = System.Math.Abs(gintOPTMAX).ToString()
                TextDAY.Enabled = False
            End If
            If gintOPT1JKN = 0 Then
                ' Gives an unset value a magnitude so the off state still has a number to show: 0
                ' becomes -1, which then displays as an unchecked box with the text "1".
                gintOPT1JKN = -1
            End If
            If AI2020.GInt_DoNotShowRedYellow > 0 Then
                CheckSINT_NoRedYellowChofuku.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckSINT_NoRedYellowChofuku.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' The checkbox follows the sign of gintOPT1JKN and the text follows its magnitude.
            ' CheckGOZEN and Check1JKin are loaded from their globals in both branches and are
            ' only enabled when the option is on.
            If gintOPT1JKN > 0 Then
                Check1Jikan.CheckState = System.Windows.Forms.CheckState.Checked
                Check1JKin.CheckState = FandS.IntState(gintOPT1JKI)
                Text1JKN.Text = CStr(gintOPT1JKN)
                Check1JKin.Enabled = True
                CheckGOZEN.CheckState = gintOPTGOZEN
                CheckGOZEN.Enabled = True
            Else
                Check1Jikan.CheckState = System.Windows.Forms.CheckState.Unchecked
                Check1JKin.CheckState = FandS.IntState(gintOPT1JKI)
                Text1JKN.Text = CStr(System.Math.Abs(gintOPT1JKN))
                Check1JKin.Enabled = False
                CheckGOZEN.CheckState = gintOPTGOZEN
                CheckGOZEN.Enabled = False
            End If
            If gintTCLSRen = 0 Then '帯クラス連続確認  1.10.1.1   2012.02.28
                CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckCLREN.CheckState = System.Windows.Forms.CheckState.Checked
            End If
            CheckNIDOBI.CheckState = gintNIDOBI

            If gintOBIFLG > 0 Then
                CheckObi.CheckState = System.Windows.Forms.CheckState.Checked
                TextObi.Text = CStr(gintOBIFLG)
                TextObi.Enabled = True
                CheckNIDOBI.Enabled = True
            Else
                CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked
                ' Abs keeps the saved band count visible while band mode is off; for example, -4
                ' shows "4" in a disabled box.
                TextObi.Text = Trim(CStr(System.Math.Abs(gintOBIFLG)))
                TextObi.Enabled = False
                CheckNIDOBI.Enabled = False
            End If

            ' The mapping is inverted: a positive gintOPTRENBRK leaves CheckRENBRK unchecked, and
            ' zero or negative checks it.
            If gintOPTRENBRK > 0 Then
                CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckRENBRK.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If gintSMASK > 0 Then
                CheckSMASK.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckSMASK.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' CheckRENBRK is enabled only when both this option and gintHiruyasumi are positive;
            ' the Else branch always disables it and keeps the magnitude of gintOPTREN in the
            ' text.
            If gintOPTREN > 0 Then
                CheckREN.CheckState = System.Windows.Forms.CheckState.Checked
                TextRen.Text = System.Math.Abs(gintOPTREN).ToString()
                TextRen.Enabled = True
                If gintHiruyasumi > 0 Then
                    CheckRENBRK.Enabled = True
                Else
                    CheckRENBRK.Enabled = False
                End If
            Else
                CheckREN.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckRENBRK.Enabled = False
                TextRen.Text = System.Math.Abs(gintOPTREN).ToString()
                TextRen.Enabled = False
                CheckRENBRK.Enabled = False
            End If

            CheckNARABI.CheckState = gintOPTYOKO

            CheckTEIAN.CheckState = gintTEIAN

            CheckTEIAN.Enabled = True
            CheckChoukou.CheckState = System.Math.Abs(gintOPTCHO)
            ' A VB True converts to -1, so negating gives 1 (Checked) for a positive gintTryLIMIT
            ' and 0 (Unchecked) otherwise; the text below shows the magnitude either way.
            CheckTryLIMIT.CheckState = -CShort(0 < gintTryLIMIT)
            CheckChoukou.Enabled = True
            CheckTryLIMIT.Enabled = True
            TextTRY.Enabled = True
            TextTRY.Text = System.Math.Abs(gintTryLIMIT).ToString()


            CheckOSIDASI.CheckState = gintOSIDASI
            CheckOSIDASIRoom.CheckState = gintOSIDASIRoom
            CheckB_NoOverKakutei.CheckState = GintKAKUTEI_NoOverlap
            ' Element (0,0) of gintMASK serves as the on/off value for the mask. The same element
            ' decides below whether CommandMASK is enabled.
            CheckMASK.CheckState = gintMASK.iNM(0, 0)
            CheckMASKT.CheckState = gintTeachMASK

            If gintTeachMASK = 0 Then
                CommandMASKT.Enabled = False
            Else
                CommandMASKT.Enabled = True
            End If


            If gintMASK.iNM(0, 0) = 0 Then
                CommandMASK.Enabled = False
            Else
                CommandMASK.Enabled = True
            End If

            ' Runs after all option values are loaded and before the overlay panels and grid are
            ' laid out.
            LessonCHG()

            ' Each overlay panel is hidden and disabled, placed at the form's top-left and sized
            ' to the full form width. Its height is 658 divided by the font ratio, so a ratio of
            ' 1.25 gives 526.4, which CInt rounds to 526.
            Picture5.Enabled = False
            Picture5.Visible = False
            Picture5.Width = Me.Width
            Picture5.Height = CInt(658 / GSngSysFntHRatio)
            Picture5.Top = 0
            Picture5.Left = 0
            ' 1.09.0.8   2011.09.08
            Picture2.Enabled = False
            Picture2.Visible = False
            Picture2.Width = Me.Width
            Picture2.Height = CInt(658 / GSngSysFntHRatio)
            Picture2.Top = 0
            Picture2.Left = 0

            'CL/TEな交換
            PanelAfterCLTE.Enabled = False
            PanelAfterCLTE.Visible = False
            PanelAfterCLTE.Width = Me.Width
            PanelAfterCLTE.Height = CInt(658 / GSngSysFntHRatio)
            PanelAfterCLTE.Top = 0
            PanelAfterCLTE.Left = 0

            ' Row 0 of grdABC holds the column headings, and row 1 is the first data row. The five
            ' widths add up to 294 (39 + 39 + 72 × 3).
            grdABC.Enabled = False
            grdABC.ColumnCount = 5
            grdABC.RowCount = 2
            FandS.DGVHead(grdABC)
            grdABC.Columns(0).Width = 39
            grdABC.Item(0, 0).Value = "行削除"
            grdABC.Columns(1).Width = 39
            grdABC.Item(1, 0).Value = "無効"
            grdABC.Columns(2).Width = 72
            grdABC.Item(2, 0).Value = "Ａ科目"
            grdABC.Columns(3).Width = 72
            grdABC.Item(3, 0).Value = "Ｂ科目"
            grdABC.Columns(4).Width = 72
            grdABC.Item(4, 0).Value = "Ｃ科目"
            FandS.DGVRowH(grdABC, 15)

            Me.Enabled = True


            ' Makes the enabled state of the 1-jikan fields match the checkbox as now loaded,
            ' overriding the enables set in the band-mode branches above.
            If Check1Jikan.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Text1JKN.Enabled = False
                CheckGOZEN.Enabled = False
                Check1JKin.Enabled = False
            Else
                Text1JKN.Enabled = True
                CheckGOZEN.Enabled = True
                Check1JKin.Enabled = True
            End If

            ' The Then branch is empty on purpose, so only band mode does anything here. It
            ' repeats the lockdown because steps since the first pass, such as the CheckREN and
            ' Check1Jikan blocks, re-enable controls that band mode must keep disabled.
            If CheckObi.CheckState = System.Windows.Forms.CheckState.Unchecked OrElse gintOBIFLG <= 0 Then
            Else
                TextObi.Enabled = True
                CheckNIDOBI.Enabled = True
                gintONAJI = -System.Math.Abs(gintONAJI)
                gintTCLSRen = 0 '帯クラス連続確認  1.10.1.1   2012.02.28
                CheckCLREN.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckNoTndm.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckNoOverHiruyasumi.CheckState = System.Windows.Forms.CheckState.Unchecked
                GintNoOverHiruyasumi = 0
                gintNoTndm = 0
                gintABC = 0
                CheckABC.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckABC.Enabled = False
                CheckAfterCL_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterCL_AB.Enabled = False
                CheckAfterTE_AB.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckAfterTE_AB.Enabled = False
                ButtonAfterCL_AB.Enabled = False
                ButtonAfterTE_AB.Enabled = False
                CommandABC.Enabled = False
                CheckNIDO.Enabled = False
                CheckNIDOJS.Enabled = False
                CheckNIDOSEN.Enabled = False
                CheckJIKAN.Enabled = False
                CheckNoTndm.Enabled = False
                TextDAY.Enabled = False
                CheckREN.Enabled = False
                TextRen.Enabled = False
                CheckRENBRK.Enabled = False
                Check1Jikan.Enabled = False
                Text1JKN.Enabled = False
                Check1JKin.Enabled = False
                CheckGOZEN.Enabled = False
                CheckCLREN.Enabled = False
                CheckNARABI.Enabled = False
                ' Unlike the first pass, this also clears the Checked property of the lunch-break
                ' box.
                CheckNoOverHiruyasumi.Checked = False
                CheckNoOverHiruyasumi.Enabled = False
                Label2(0).Enabled = False
                Label2(1).Enabled = False
            End If

        ElseIf TabOptions.SelectedTab Is TabHyoji Then
            If gintUsers = 5 Then
                ' Command03 is only shown here, never hidden, in the same way as Command3 on the
                ' other tab.
                Me.Command03.Visible = True
            End If

            If gintAutoNUM > 0 Then
                CheckAutoNum.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckAutoNum.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            If gintGuideMSG > 0 Then
                CheckGuide.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckGuide.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            If gintGuideMSGB > 0 Then
                CheckGuideB.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckGuideB.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            If GINT_DBLC_BEHAVIOR > 0 Then
                CheckB_DblC_Behavior.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckB_DblC_Behavior.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            CheckDBL.CheckState = gintOPTDBLV


            CheckColor.CheckState = gintTEIANColor
            CheckLCNT.CheckState = gintLCNT
            CheckLSPCNT.CheckState = gintLSPCNT
            CheckRENDO.CheckState = gintRENDO
            CheckTenAll.CheckState = gintAIRENDO

            CheckB_AutoSaveNumbering.CheckState = GintAutoSaveByGen
            ' NumericUpDown.Value throws outside Minimum..Maximum, so an out-of-range saved
            ' generation count leaves the control unchanged.
            If NumUD_AutoSaveGen.Minimum <= GintAutoSaveGenNum AndAlso GintAutoSaveGenNum <= NumUD_AutoSaveGen.Maximum Then
                NumUD_AutoSaveGen.Value = GintAutoSaveGenNum
            End If
            CheckMoveWithXButtonWheel.CheckState = GintMoveWithXButtonWheel
            CheckTiltWheel.CheckState = GintTiltWheel


            CheckTEIANV.CheckState = gintTEIANV
            _Check1_0.CheckState = TenaVFLGT
            _Check1_1.CheckState = TenaVFLGC
            _Check1_2.CheckState = TenaVFLGR
            _Check1_3.CheckState = TenaVFLGL
            ' The four direction boxes (_Check1_0 to _Check1_3) are always loaded, but they can be
            ' edited only when CheckTEIANV is checked.
            If CheckTEIANV.CheckState = System.Windows.Forms.CheckState.Checked Then
                _Check1_0.Enabled = True
                _Check1_1.Enabled = True
                _Check1_2.Enabled = True
                _Check1_3.Enabled = True
            Else
                _Check1_0.Enabled = False
                _Check1_1.Enabled = False
                _Check1_2.Enabled = False
                _Check1_3.Enabled = False
            End If

            '--------------------------
            '      SINTYOKを設定
            '        gintSINTYOK   '  進度表示を行う可能性が有る、フラグ
            '             0           可能性がないため、無効
            '             1以上       可能性があるため、有効

            If gintSINTYOK > 0 Then
                ' A value of exactly 1 selects _Option02_1, and any larger value selects
                ' _Option02_0. When the flag is off, neither radio button is changed, only
                ' disabled.
                CheckSINTYOK.CheckState = System.Windows.Forms.CheckState.Checked
                _Option02_0.Enabled = True
                _Option02_1.Enabled = True
                If gintSINTYOK = 1 Then
                    _Option02_1.Checked = True
                Else
                    _Option02_0.Checked = True
                End If
            Else
                CheckSINTYOK.CheckState = System.Windows.Forms.CheckState.Unchecked
                _Option02_0.Enabled = False
                _Option02_1.Enabled = False
            End If

            CheckRY.CheckState = gintJOHOV

            ' gintItteView 2 gives VA checked with V unchecked, 1 gives both checked, and any
            ' other value clears both and disables V.
            If ItteModosi.gintItteView = 2 Then
                CheckItteVA.CheckState = System.Windows.Forms.CheckState.Checked
                CheckItteV.Enabled = True
                CheckItteV.CheckState = System.Windows.Forms.CheckState.Unchecked
            ElseIf ItteModosi.gintItteView = 1 Then
                CheckItteVA.CheckState = System.Windows.Forms.CheckState.Checked
                CheckItteV.Enabled = True
                CheckItteV.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckItteVA.CheckState = System.Windows.Forms.CheckState.Unchecked
                CheckItteV.Enabled = False
                CheckItteV.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If


            ' The sign of gintSSName drives the checkbox, and the magnitude 1..3 picks the radio
            ' button: -2 gives an unchecked box with _Option3_2 selected but disabled. Zero, or a
            ' magnitude outside 1..3, leaves the radio selection unchanged.
            If gintSSName <= 0 Then
                CheckSSName.CheckState = System.Windows.Forms.CheckState.Unchecked
                If gintSSName < 0 Then
                    Select Case System.Math.Abs(gintSSName)
                        Case 1
                            _Option3_1.Checked = True
                        Case 2
                            _Option3_2.Checked = True
                        Case 3
                            _Option3_3.Checked = True
                    End Select
                End If
                _Option3_1.Enabled = False
                _Option3_2.Enabled = False
                _Option3_3.Enabled = False
            Else
                CheckSSName.CheckState = System.Windows.Forms.CheckState.Checked
                _Option3_1.Enabled = True
                _Option3_2.Enabled = True
                _Option3_3.Enabled = True
                Select Case System.Math.Abs(gintSSName)
                    Case 1
                        _Option3_1.Checked = True
                    Case 2
                        _Option3_2.Checked = True
                    Case 3
                        _Option3_3.Checked = True
                End Select
            End If

            TextSavePath.Text = gstrSavePath

            'ユーザーインターフェース化
            If GBolUseLegacyUI Then
                CheckUseLegacyUI.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CheckUseLegacyUI.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            Me.Enabled = True
        ElseIf Me.TabOptions.SelectedTab Is TabSP Then
            '選択特定モード

            If gSPFlg = 0 Then
                CheckTNULL.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckTNULL.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            ' The flags on this tab are tested only against zero, so any non-zero value, including
            ' a negative one, shows as checked.
            If gSPFlg2 = 0 Then
                CheckRNULL.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckRNULL.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If gSPFlgS = 0 Then
                CheckBUNKATU.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckBUNKATU.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If gSPFlgDG = 0 Then
                CheckDGuide.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckDGuide.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If gSPFlgUnlockAll = 0 Then
                CheckB_ZenkaijoUnlockAll.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckB_ZenkaijoUnlockAll.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            ' Each mask's edit button is enabled only while its mask global is non-zero.
            CheckMASKC.CheckState = gintClassMASK
            If gintClassMASK = 0 Then
                CommandMASKC.Enabled = False
            Else
                CommandMASKC.Enabled = True
            End If

            CheckMASKL.CheckState = gintLessonMASK
            If gintLessonMASK = 0 Then
                CommandMASKL.Enabled = False
            Else
                CommandMASKL.Enabled = True
            End If

            If gintIdoSel = 0 Then
                CheckIdoSel.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckIdoSel.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            If gintSPv3 = 0 Then
                Checkv3.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                Checkv3.CheckState = System.Windows.Forms.CheckState.Checked
            End If

            ' The days button can be used only while the days option is on.
            If Gint_OPT_DAYS_ONOFF = 0 Then
                CheckOPTDAYS.CheckState = System.Windows.Forms.CheckState.Unchecked
                ButtonOPTDAYS.Enabled = False
            Else
                CheckOPTDAYS.CheckState = System.Windows.Forms.CheckState.Checked
                ButtonOPTDAYS.Enabled = True
            End If
        End If
    End Sub


    '-----------------------------------------------------------------
    '　フォームが閉じられる前に発生
    '-----------------------------------------------------------------
    Private Sub frmOption_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Sets the caption of the report window according to whether global options are currently
        ' fully released.
        If gstrOptionSettei = "全解除" Then
            frmAutoReport.Instance.Text = "時間割情報  ★全体オプションを解除中★"
        Else
            frmAutoReport.Instance.Text = "時間割情報"
        End If
        ' Calls the Leave handler directly so an edit still open in the combo is processed the
        ' same way as when focus leaves it, before subSetOptReg runs below.
        If ComboL_CLTEAB.Visible = True Then
            ComboL_CLTEAB_Leave(ComboL_CLTEAB, New System.EventArgs())
        End If

        ' Same as above for ComboL, and it is handled after the CL/TE combo.
        If ComboL.Visible Then
            ComboL_Leave(ComboL, New System.EventArgs())
        End If

        If PanelAfterCLTE.Visible Then
            ' Runs the button's click handler, exactly as a user click would, while the CL/TE
            ' panel is still open, so that step happens before the settings are stored.
            ButtonShowSettingCLTEs.PerformClick()
        End If
        ' This handler never sets eventArgs.Cancel, so the form always closes after these steps.
        subSetOptReg() '起動時はオプション設定（OPTION＋番号）も読むので、その区分にも記憶する

        ' Runs last, after the settings have been stored.
        Call MainAndSub.sfrmPaintALLnMe(Me, False)
    End Sub

End Class
