' Handlers for one room's time options on frmRoomS, plus a helper that toggles one period's day
' settings. Each handler acts only when sFin is true and the control is enabled. Each one counts
' the step in TesuCNT and ItteCount, calls sItteR(rNO), and writes a flag into Room(rNO). It then
' calls AI2020.AllSJ_PrepareAI and sfrmPaintALL. The school and grade time flags store "on" as the
' sign and the mode (1 or 2) as the magnitude, so a setting survives unchecking.
Option Strict Off
Option Explicit On

Partial Public Class frmRoomS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles period iH across all days. If any day differs from gintKihon, every day is reset to
    ''' the gintKihon value. If all days already match, empty cells are set to 0. Occupied cells are
    ''' cleared and passed to RsjOut(RR, iD, iH, 2) only when their first entry's intHOPT is 10–13
    ''' or 30–33; other occupied cells keep their value.
    ''' </summary>
    Private Sub sJyugyoCHGH(ByRef RR As Integer, ByRef iH As Integer)

        Dim bCHG As Integer
        Dim iD As Integer

        bCHG = 0
        For iD = 1 To gintDay
            If Room(RR).iOPT.iNM(iD, iH) <> gintKihon.iNM(iD, iH) Then
                bCHG = 1 : Exit For
            End If
        Next iD

        If bCHG = 0 Then
            For iD = 1 To gintDay
                If InRoom2020(RR).DDHH(iD)(iH).IntNumZero > 0 Then
                    Select Case InRoom2020(RR).DDHH(iD)(iH).IntNKJH_AR(1).intHOPT
                        Case 10 To 13, 30 To 33
                            Room(RR).iOPT.iNM(iD, iH) = 0 : Call RsjOut(RR, iD, iH, 2)
                    End Select
                Else
                    Room(RR).iOPT.iNM(iD, iH) = 0
                End If
            Next iD
        Else
            For iD = 1 To gintDay
                Room(RR).iOPT.iNM(iD, iH) = gintKihon.iNM(iD, iH)
            Next iD
        End If

    End Sub


    Private Sub frmRoomS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Painting waits for Shown so the form is already visible when it draws.
        frmRoomS_Paint(Me)
    End Sub

    Private Sub CheckB_RNoGakkouTime_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_RNoGakkouTime.CheckStateChanged
        Dim d1 As Integer

        If sFin Then
            If CheckB_RNoGakkouTime.Enabled Then
                TesuCNT = TesuCNT + 1 : ItteCount += 1 : sItteR(rNO)
                ' A stored 0 stays 0 when unchecked (d1 defaults to 0) and becomes 1 when checked.
                ' A nonzero value keeps its magnitude and takes its sign from the check box; for
                ' example, -2 becomes 2 when checked.
                Select Case Room(rNO).intRNoGakkouTime       'CheckState
                    Case Is = 0
                        If CheckB_RNoGakkouTime.Checked Then d1 = 1
                    Case Else
                        If CheckB_RNoGakkouTime.Checked Then
                            d1 = System.Math.Abs(Room(rNO).intRNoGakkouTime)
                        Else
                            d1 = -System.Math.Abs(Room(rNO).intRNoGakkouTime)
                        End If
                End Select
                Room(rNO).intRNoGakkouTime = d1
                Call AI2020.AllSJ_PrepareAI()
                ' The panel of mode choices is usable only while the flag is positive.
                If Room(rNO).intRNoGakkouTime > 0 Then
                    PanelNoGakkouTime.Enabled = True
                Else
                    PanelNoGakkouTime.Enabled = False
                End If
                sfrmPaintALL()
            End If
        End If
    End Sub

    Private Sub CheckB_RNoGakunenTime_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_RNoGakunenTime.CheckStateChanged
        Dim d1 As Integer

        If sFin Then
            If CheckB_RNoGakunenTime.Enabled Then
                TesuCNT = TesuCNT + 1 : ItteCount += 1 : sItteR(rNO)
                ' Same sign and magnitude rule as the school flag; here the panel is updated
                ' before AllSJ_PrepareAI runs.
                Select Case Room(rNO).intRNoGakunenTime       'CheckState
                    Case Is = 0
                        If CheckB_RNoGakunenTime.Checked Then d1 = 1
                    Case Else
                        If CheckB_RNoGakunenTime.Checked Then
                            d1 = System.Math.Abs(Room(rNO).intRNoGakunenTime)
                        Else
                            d1 = -System.Math.Abs(Room(rNO).intRNoGakunenTime)
                        End If
                End Select

                Room(rNO).intRNoGakunenTime = d1

                If Room(rNO).intRNoGakunenTime > 0 Then
                    PanelNoGakunenTime.Enabled = True
                Else
                    PanelNoGakunenTime.Enabled = False
                End If

                Call AI2020.AllSJ_PrepareAI()
                sfrmPaintALL()
            End If
        End If
    End Sub

    Private Sub CheckB_NoGakkouRenzoku_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_NoGakkouRenzoku.CheckStateChanged
        If sFin Then
            If CheckB_NoGakkouRenzoku.Enabled Then
                TesuCNT = TesuCNT + 1 : ItteCount += 1 : sItteR(rNO)
                ' The raw CheckState is stored: 0 for unchecked, 1 for checked, 2 for
                ' indeterminate.
                Room(rNO).intNoGakkouRenzoku = CheckB_NoGakkouRenzoku.CheckState
                Call AI2020.AllSJ_PrepareAI()
                sfrmPaintALL()
            End If
        End If
    End Sub

    Private Sub CheckB_NoGakunenRenzoku_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckB_NoGakunenRenzoku.CheckStateChanged
        If sFin Then
            If CheckB_NoGakunenRenzoku.Enabled Then
                TesuCNT = TesuCNT + 1 : ItteCount += 1 : sItteR(rNO)
                Room(rNO).intNoGakunenRenzoku = CheckB_NoGakunenRenzoku.CheckState
                AI2020.AllSJ_PrepareAI()
                sfrmPaintALL()
            End If
        End If
    End Sub

    Private Sub RadioB_GNoGakkouTime_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_GNoDiffGakkouTime.CheckedChanged, RadioB_GNoSameGakkouTime.CheckedChanged
        If Not sFin Then Exit Sub
        If sender Is Nothing Then Exit Sub
        ' Both radio buttons share this handler, and switching between them raises CheckedChanged
        ' on each. The Checked test keeps only the newly selected button. Diff gives magnitude 1
        ' and Same gives 2, with the sign following CheckB_RNoGakkouTime.
        If sender.Enabled = True AndAlso sender.Checked = True Then
            TesuCNT = TesuCNT + 1 : ItteCount += 1 : sItteR(rNO)
            If sender Is RadioB_GNoDiffGakkouTime Then
                If CheckB_RNoGakkouTime.Checked Then Room(rNO).intRNoGakkouTime = 1 Else Room(rNO).intRNoGakkouTime = -1
            Else
                If CheckB_RNoGakkouTime.Checked Then Room(rNO).intRNoGakkouTime = 2 Else Room(rNO).intRNoGakkouTime = -2
            End If
            Call AI2020.AllSJ_PrepareAI()
            sfrmPaintALL()
        End If
    End Sub

    Private Sub RadioB_NoGakunenTime_CheckedChanged(sender As Object, e As EventArgs) Handles RadioB_NoDiffGakunenTime.CheckedChanged, RadioB_NoSameGakunenTime.CheckedChanged
        If Not sFin Then Exit Sub
        If sender Is Nothing Then Exit Sub
        ' Same rule for the grade flag: Diff gives magnitude 1 and Same gives 2, with the sign
        ' taken from CheckB_RNoGakunenTime.
        If sender.Enabled = True AndAlso sender.Checked = True Then
            TesuCNT = TesuCNT + 1 : ItteCount += 1 : sItteR(rNO)
            If sender Is RadioB_NoDiffGakunenTime Then
                If CheckB_RNoGakunenTime.Checked Then Room(rNO).intRNoGakunenTime = 1 Else Room(rNO).intRNoGakunenTime = -1
            Else
                If CheckB_RNoGakunenTime.Checked Then Room(rNO).intRNoGakunenTime = 2 Else Room(rNO).intRNoGakunenTime = -2
            End If
            Call AI2020.AllSJ_PrepareAI()
            sfrmPaintALL()
        End If
    End Sub

End Class
