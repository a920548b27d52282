' Handles a press on the grid picture box Pic1. It turns the pointer position into a column and a
' row, and draws that cell at cursor size into an icon for dragging. It then resolves the cell to
' an entry of InTeach2020, InClass2020 or InRoom2020, depending on which option button is checked.
' The entry is copied into the shared TeDDS record; TeMigi takes clones of TeDDS as it fills,
' TeBlue takes the final clone, and TeDDD is cleared. Empty, out-of-range, non-draggable or masked
' cells clear TeDDS and leave early; otherwise the selected row is redrawn.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Drawing.Printing
Partial Public Class frmTenall2
	Inherits System.Windows.Forms.Form
	Private Sub Pic1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic1.MouseDown
        ' Middle-button presses and a restricted window end here, before MouseDowned or any record
        ' is touched.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Middle Or IsRestrictedWindow Then
            Exit Sub
        End If
        ' MouseButtons.Left is &H100000 and Right is &H200000, so integer division gives 1 for
        ' left and 2 for right.
        Dim Button As Integer = eventArgs.Button \ &H100000
        ' The comparison yields True (-1 in VB) or False (0), and Abs turns that into 1 when Shift
        ' is held and 0 otherwise.
        Dim Shift As Integer = Math.Abs(CInt((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift))
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Surface for the row redraw at the end. The Finally block disposes it, and that block
        ' also runs for every Exit Sub inside the Try.
        Dim cs As Graphics = Graphics.FromImage(Pic1.Image)
        Try
        MouseDowned = True
        Pic1DGI = PictIcnDrg

        ' Both records start empty on each press, so nothing from an earlier press carries into
        ' TeDDS or TeDDD.
        sTeTCRTClear(TeDDS)
        sTeTCRTClear(TeDDD)
        TeDDS.sSJ = 0
        ''Ｒコピー用のセット
        TeMigi = TenaDDSClones(TeDDS)
        TeBlue = TenaDDSClones(TeDDS)
        Dim AOX, AOY, AOL, AOk, AOk2, AOk3, AA, DD, EE, FF, RR, Shift2 As Integer
        EE = 0
        FF = 0
        DD = 1
        ' The cell column comes from the pixel position: X=130 with Xdiff=40 gives column 3. A
        ' negative column is clamped to 0, while the row below is computed the same way without a
        ' clamp.
        curOptLesxMS = Int(X / Xdiff)
        If curOptLesxMS < 0 Then curOptLesxMS = 0
        curOptLesyMS = Int(Y / Ydiff)

        DispIcn = New Bitmap(SystemInformation.CursorSize.Width, SystemInformation.CursorSize.Height)
        GRPICN = Graphics.FromImage(DispIcn)
        SplitFlg = True
        GRPICN.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        Dim O_Xdf, O_Ydf, O_P1FS As Single
        O_Xdf = Xdiff : O_Ydf = Ydiff : O_P1FS = P1FS
        ' Disp1 draws with the shared cell size Xdiff/Ydiff and font size P1FS, so these are
        ' swapped to the cursor size while the cell is drawn into DispIcn. The font scales with
        ' the height, so P1FS 9, Ydiff 20 and a 32-pixel cursor give 14.4. All three are restored
        ' right after IcnMakeT2.
        Xdiff = SystemInformation.CursorSize.Width : Ydiff = SystemInformation.CursorSize.Height
        P1FS = P1FS * Ydiff / O_Ydf
        Disp1(curOptLesxMS, curOptLesyMS, 0, GRPICN)
        IcnMakeT2(NewIcn, DispIcn, Me)
        Xdiff = O_Xdf : Ydiff = O_Ydf : P1FS = O_P1FS
        GRPICN.Dispose()
        SplitFlg = False

        ' (curOptLesxMS <> 0) is -1 when true, so the index is curOptLesxMS + Xstart - 1 for any
        ' column but 0, and 0 for column 0. For example, column 3 with Xstart 2 gives
        ' (1-3-2)*(-1)=4, which intNarabiD and intNarabiH map to sDD and sHH.
        TeDDS.sDD = intNarabiD((1 - curOptLesxMS - Xstart) * (curOptLesxMS <> 0))
        TeDDS.sHH = intNarabiH((1 - curOptLesxMS - Xstart) * (curOptLesxMS <> 0))
        ' Negative results are clamped to 0 so the grid lookups below stay in range.
        If TeDDS.sDD < 0 Then TeDDS.sDD = 0
        If TeDDS.sHH < 0 Then TeDDS.sHH = 0
        ' When the mask table is active (iNM(0,0) nonzero), a press on a slot marked in it is
        ' ignored.
        If gintMASK.iNM(0, 0) <> 0 And gintMASK.iNM(TeDDS.sDD, TeDDS.sHH) > 0 Then
            Exit Sub
        End If

        Xon = X
        Yon = Y

        TeDDS.Shift = Shift
        TeDDD.Shift = Shift

        ' The row index uses the same formula as the column: row 0 gives 0, and any other row
        ' gives curOptLesyMS + Ystart - 1 into InTeach2020.
        If _Option1_0.Checked Then
            TeDDS.sTC = 0 : TeDDS.sTT = (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)
            TeMigi = TenaDDSClones(TeDDS)
            ' An out-of-range row leaves with sTT reset to 0 rather than a full clear.
            If TeDDS.sTT < 1 Or TeDDS.sTT > gintTeach Then
                TeDDS.sTT = 0
                Exit Sub
            End If
            ' An IntNumZero of 0 means the slot holds nothing to pick up.
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub

            End If

            ' Only the first entry, IntNKJH_AR(1), of the slot is examined in this mode.
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT = 0 Then

                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            ' The intHOPT ranges decide what happens. Below 19, the record is filled through
            ' sTeJJCRSTSet and the drag goes on. From 30 to 38, a CRLT entry is looked up in
            ' Sentaku and the drag goes on. From 19 to 29 and from 39 to 48, only TeMigi keeps the
            ' entry. At 49 and above, everything is cleared.
            If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)
            ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                ' The loop looks for the CRLT entry on this row whose jFlg has "○" at the entry's
                ' intKnum position.
                For AOk = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(AOk).intT And Mid(New String(Sentaku(TeDDS.sJJ).CRLT(AOk).jFlg), InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                ' With no match, the For variable ends one past intCRLTMAX, so the first CRLT
                ' entry is used instead.
                If AOk > Sentaku(TeDDS.sJJ).intCRLTMAX Then AOk = 1
                Call sTeSSCRSTSet(TeDDS, AOk)
                TeMigi = TenaDDSClones(TeDDS)
            Else
                ' Reached for 19 and up outside 30 to 38; values 19 to 28 take this path.
                If InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                    TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                    ' Clearing after the clone leaves the entry only in TeMigi, so this press
                    ' starts no drag.
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                ElseIf InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                    TeDDS.sJJ = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                    For AOk = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sTT = Sentaku(TeDDS.sJJ).CRLT(AOk).intT And Mid(New String(Sentaku(TeDDS.sJJ).CRLT(AOk).jFlg), InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next
                    If AOk > Sentaku(TeDDS.sJJ).intCRLTMAX Then AOk = 1
                    Call sTeSSCRSTSet(TeDDS, AOk)
                    TeMigi = TenaDDSClones(TeDDS)
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                Else
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                End If
            End If
            ' EE and FF carry the entry number and its intHOPT into the mask checks further down.
            EE = TeDDS.sJJ
            FF = InTeach2020(TeDDS.sTT).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
        ElseIf _Option1_1.Checked = True Then
            ' Same flow as the teach mode, but keyed on sCC, gintClass and CRLT.intC. Here an
            ' out-of-range row does a full clear.
            TeDDS.sTC = 1 : TeDDS.sCC = (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)
            TeMigi = TenaDDSClones(TeDDS)
            If TeDDS.sCC < 1 Or TeDDS.sCC > gintClass Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
            If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub

            End If
            If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 19 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)
            ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT > 29 And InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 39 Then
                TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

                For AOk = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                    If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(AOk).intC And Mid(New String(Sentaku(TeDDS.sJJ).CRLT(AOk).jFlg), InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                        Exit For
                    End If
                Next
                If AOk > Sentaku(TeDDS.sJJ).intCRLTMAX Then AOk = 1
                Call sTeSSCRSTSet(TeDDS, AOk)
                TeMigi = TenaDDSClones(TeDDS)

            Else
                If InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 29 Then
                    TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                ElseIf InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT < 49 Then
                    TeDDS.sJJ = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intNum
                    TeDDS.sjNUM = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intJnum
                    TeDDS.sKnum = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum
                    TeDDS.sOPT = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT
                    For AOk = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sCC = Sentaku(TeDDS.sJJ).CRLT(AOk).intC And Mid(New String(Sentaku(TeDDS.sJJ).CRLT(AOk).jFlg), InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next
                    If AOk > Sentaku(TeDDS.sJJ).intCRLTMAX Then AOk = 1
                    Call sTeSSCRSTSet(TeDDS, AOk)
                    TeMigi = TenaDDSClones(TeDDS)
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                Else
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                End If
            End If
            EE = TeDDS.sJJ
            FF = InClass2020(TeDDS.sCC).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(1).intHOPT

        Else
            ' In room mode, row 1 of vRoomNo gives the room number and row 2 gives DD, the
            ' position of the entry within the slot. One screen row can therefore show any one
            ' entry of a slot that holds several.
            TeDDS.sTC = 2 : RR = vRoomNo(1, (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0)) : DD = vRoomNo(2, (1 - curOptLesyMS - Ystart) * (curOptLesyMS <> 0))
            TeDDS.sRR = RR : TeDDS.sRk = DD
            TeMigi = TenaDDSClones(TeDDS)
            If TeDDS.sRR < 1 Or TeDDS.sRR > gintRoom Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub

            End If
            If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNumZero = 0 Then
                Call sTeTCRTClear(TeDDS)
                Exit Sub

            End If
            ' Every lookup in this mode reads entry DD of the slot, not entry 1.
            If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT < 19 Then
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intNum
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT
                Call sTeJJCRSTSet(TeDDS)
                TeMigi = TenaDDSClones(TeDDS)
            ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT > 29 And InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT < 39 Then

                '反復項目をスキップする
                TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intNum : Shift2 = TeDDS.sJJ
                TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intJnum
                TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intKnum
                TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT
                AOX = TeDDS.sDD
                AOY = TeDDS.sHH
                AOL = DD
                AOk2 = 0 'スキップする数
                ' Counts how many entries up to position DD belong to another item, so AOL - AOk2
                ' is how many of them share Shift2.
                For AOk3 = 1 To DD
                    If InRoom2020(RR).DDHH(AOX)(AOY).IntNKJH_AR(AOk3).intNum <> Shift2 Then AOk2 = AOk2 + 1
                Next
                ' Example: DD=3 with all three entries on Shift2 gives AOk2=0 and AOL=3. While
                ' AOL-AOk2 > 1, each "○" CRLT entry whose jnum matches entry DD-1 lowers AOL by
                ' one, so up to two are passed over before a match on room RR is taken.
                For AOk3 = 1 To Sentaku(Shift2).intCRLTMAX
                    If AOL - AOk2 > 1 Then '連続項目　反復している項目をスキップする
                        If TeDDS.sjNUM = InRoom2020(RR).DDHH(AOX)(AOY).IntNKJH_AR(DD - 1).intJnum And Mid(New String(Sentaku(Shift2).CRLT(AOk3).jFlg), TeDDS.sKnum, 1) = "○" Then
                            AOL = AOL - 1
                        ElseIf RR = Sentaku(Shift2).CRLT(AOk3).intR And Mid(New String(Sentaku(Shift2).CRLT(AOk3).jFlg), TeDDS.sKnum, 1) = "○" Then
                            Exit For
                        End If
                    Else '連続項目でない　すべてskip
                        If RR = Sentaku(Shift2).CRLT(AOk3).intR And Mid(New String(Sentaku(Shift2).CRLT(AOk3).jFlg), TeDDS.sKnum, 1) = "○" Then Exit For
                    End If
                Next
                ' Unlike the other lookups, the fallback when nothing matches is the last CRLT
                ' entry.
                If AOk3 > Sentaku(Shift2).intCRLTMAX Then AOk3 = Sentaku(Shift2).intCRLTMAX
                ' The chosen CRLT entry supplies JNO and the sTT, sCC and sLL indexes that the
                ' mask checks below read.
                TeDDS.JNO = AOk3
                TeDDS.sTT = Sentaku(Shift2).CRLT(AOk3).intT
                TeDDS.sCC = Sentaku(Shift2).CRLT(AOk3).intC
                TeDDS.sLL = Sentaku(Shift2).CRLT(AOk3).intL
                Call sTeSSCRSTSet(TeDDS, AOk3)

                TeMigi = TenaDDSClones(TeDDS)
            Else
                If InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT < 29 Then
                    TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intNum
                    TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intJnum
                    TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intKnum
                    TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT
                    Call sTeJJCRSTSet(TeDDS)
                    TeMigi = TenaDDSClones(TeDDS)
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                ElseIf InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT < 49 Then

                    TeDDS.sJJ = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intNum
                    TeDDS.sjNUM = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intJnum
                    TeDDS.sKnum = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intKnum
                    TeDDS.sOPT = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT
                    For AOk = 1 To Sentaku(TeDDS.sJJ).intCRLTMAX
                        If TeDDS.sRR = Sentaku(TeDDS.sJJ).CRLT(AOk).intR And Mid(New String(Sentaku(TeDDS.sJJ).CRLT(AOk).jFlg), InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intKnum, 1) = "○" Then
                            Exit For
                        End If
                    Next
                    If AOk > Sentaku(TeDDS.sJJ).intCRLTMAX Then AOk = 1
                    Call sTeSSCRSTSet(TeDDS, AOk)
                    TeMigi = TenaDDSClones(TeDDS)
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                Else
                    Call sTeTCRTClear(TeDDS)
                    Call sTeTCRTClear(TeDDD)
                    Exit Sub
                End If
            End If

            EE = TeDDS.sJJ
            FF = InRoom2020(TeDDS.sRR).DDHH(TeDDS.sDD)(TeDDS.sHH).IntNKJH_AR(DD).intHOPT

        End If
        ' Each mask check applies only when its global switch is 1. A hit from the check function
        ' or from the row's own optMASK zeroes that field of TeDDD, clears TeDDS and stops the
        ' drag.
        If gintTeachMASK = 1 Then
            If fTeachMASKCheck(EE, FF, TeDDS.sKnum) > 0 Or Teach(TeDDS.sTT).optMASK = 1 Then
                TeDDD.sTT = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        If gintClassMASK = 1 Then
            If fClassMASKCheck(EE, FF, TeDDS.sKnum) > 0 Or Class_Renamed(TeDDS.sCC).optMASK = 1 Then
                TeDDD.sCC = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If

        If gintLessonMASK = 1 Then
            If fLessonMASKCheck(EE, FF, TeDDS.sKnum) > 0 Or Lesson(TeDDS.sLL).optMASK = 1 Then
                TeDDD.sLL = 0
                Call sTeTCRTClear(TeDDS)
                Exit Sub
            End If
        End If


        TeDDS.sLEN = 0
        ' sLEN counts the entries of the item that share sjNUM, reading JUGYO when sSJ is 1 and
        ' Sentaku otherwise. For example, three entries with intJnum 2 give sLEN 3.
        If TeDDS.sSJ = 1 Then
            For AA = 1 To JUGYO(TeDDS.sJJ).numMAX
                If TeDDS.sjNUM = JUGYO(TeDDS.sJJ).intNKJH(AA).intJnum Then TeDDS.sLEN = TeDDS.sLEN + 1
            Next
        Else
            For AA = 1 To Sentaku(TeDDS.sJJ).numMAX
                If TeDDS.sjNUM = Sentaku(TeDDS.sJJ).intNKJH(AA).intJnum Then TeDDS.sLEN = TeDDS.sLEN + 1
            Next
        End If

        ' TeMigi takes the length too, so the R copy knows how many cells the item spans.
        TeMigi.sLEN = TeDDS.sLEN
        If TeDDS.sLEN = 0 Then TeDDS.sLEN = TeDDS.sLEN
        '連続項目
        If TeDDS.sLEN > 1 And TeDDS.sjNUM <> TeDDS.sKnum Then
            TeDDS.sHH = TeDDS.sHH + TeDDS.sjNUM - TeDDS.sKnum

            If TeDDS.sHH < 0 Then TeDDS.sHH = 0

            TeMigi.sHH = TeDDS.sHH

            ' With Shift at 0 or 1, sKnum in both records is moved to sjNUM to match the shifted
            ' sHH.
            If TeDDS.Shift <= 1 Then
                TeDDS.sKnum = TeDDS.sjNUM
                TeMigi.sKnum = TeDDS.sjNUM
            End If

        End If


        ' TeBlue holds the final state of TeDDS after every adjustment above.
        TeBlue = TenaDDSClones(TeDDS)
        Call subYDisp()
        ' Redraws each column from 0 to XMAX of row curOptLesyM onto Pic1.Image through cs.
        For AA = 0 To XMAX
            Call Disp1(AA, curOptLesyM, 0, cs)
        Next AA
        Finally
            ' Runs on every exit path, including each early Exit Sub above.
            cs.Dispose()
        End Try
    End Sub

End Class
