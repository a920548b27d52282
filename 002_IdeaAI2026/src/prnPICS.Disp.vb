Option Strict Off
Option Explicit On
Imports IdeaAI2026.AIgogo

Partial Public Class PrnPICS

    ''' <summary>
    ''' Draws cell (i, j) of the picture on GRP: column 0 and row 0 are the headings, column i is the
    ''' i-th period of the chosen days (WKintNarabiD/H), row j the (Ystart + j - 1)-th teacher,
    ''' class or room. The cell itself is drawn as in the timetable list window.
    ''' </summary>
    Private Sub Disp1(ByVal i As Integer, ByVal j As Integer, ByVal rmgNum As Integer, ByVal GRP As Graphics)
        If GRP Is Nothing OrElse Xdiff <= 0 OrElse Ydiff <= 0 Then Exit Sub
        Dim s As Integer = 0
        If i > 0 Then
            ' The list windows number the periods (intNarabiD/H, Narabi) when they load; the picture
            ' can be made before any of them has opened.
            If Narabi = 0 Then
                intNarabiD = New Integer(225) {} : intNarabiH = New Integer(225) {}
                For d As Integer = 1 To gintDay
                    For h As Integer = 1 To gintHour
                        If gintKihon.iNM(d, h) > 0 Then Narabi += 1 : intNarabiD(Narabi) = d : intNarabiH(Narabi) = h
                    Next
                Next
            End If
            s = Narabi + 1
            If i <= XMAX AndAlso WKintNarabiD IsNot Nothing Then
                For k As Integer = 1 To Narabi
                    If intNarabiD(k) = WKintNarabiD(i) AndAlso intNarabiH(k) = WKintNarabiH(i) Then s = k : Exit For
                Next
            End If
        End If
        Dim ent As Integer = If(j = 0, 0, j + Ystart - 1)
        If ent > TenaListCell.ListRowCount(indexofOption1, vRoomNo) Then ent = -1
        iXdiff = i * Xdiff
        jYdiff = j * Ydiff
        Dim chk() As Boolean = {_Check1_0.Checked, _Check1_1.Checked, _Check1_2.Checked, _Check1_3.Checked}
        Using fnt As New Font(Pic1.Font.FontFamily, Math.Max(0.1F, P1FS))
            TenaListCell.DrawListCell(GRP, s, indexofOption1, ent, vRoomNo, iXdiff, jYdiff, Xdiff, Ydiff, aida, chk, fnt, False, rmgNum)
        End Using
    End Sub
End Class
