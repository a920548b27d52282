' Holds two equally sized two-dimensional grids, one of integers and one of oDD/oHH pairs, which
' Initialize allocates from gintDay and gintHour.
Option Strict Off
Option Explicit On


Partial Module ketugou

    Public Structure tbl1416C

        Public iNM(,) As Integer
        Public orgnDH(,) As tblOriginDH

        Public Sub Initialize()
            ' Each upper bound is its global or a floor of 12 and 16, whichever is larger, so
            ' gintDay=5, gintHour=20 gives bounds (12,20), a 13 by 21 grid.
            If gintDay <= 12 Then
                If gintHour <= 16 Then iNM = New Integer(12, 16) {} Else iNM = New Integer(12, gintHour) {}
            Else
                If gintHour <= 16 Then iNM = New Integer(gintDay, 16) {} Else iNM = New Integer(gintDay, gintHour) {}
            End If

            ' orgnDH uses the same sizing rule, so indices valid in iNM are valid here.
            If gintDay <= 12 Then
                If gintHour <= 16 Then orgnDH = New tblOriginDH(12, 16) {} Else orgnDH = New tblOriginDH(12, gintHour) {}
            Else
                If gintHour <= 16 Then orgnDH = New tblOriginDH(gintDay, 16) {} Else orgnDH = New tblOriginDH(gintDay, gintHour) {}
            End If
        End Sub
    End Structure

    Public Structure tblOriginDH
        Public oDD As Short
        Public oHH As Short
    End Structure

End Module
