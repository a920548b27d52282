Option Strict Off
Option Explicit On
Imports System.Threading.Tasks

''' <summary>
''' Lays out the checkbox lists of the selection dialogs (PrnFrm1, PrnFrm2, PrnFrm5, frmJClassSEL,
''' frmAIT, ...). The item boxes themselves are placed by the task each caller hands in.
''' </summary>
Partial Module DialogDesigner
    ''' <summary>
    ''' Fits GintCount items into columns of LowPer rows within the main window. Widths here are
    ''' pixels; multiplying by 15 gives twips. On return PageLow holds columns per page, PagePer
    ''' items per page, WidthMax the form width in twips, and PageMax the page count.
    ''' </summary>
    Public Sub DialogDesign(ByRef frm As Form,
                            defaultFrmWidth As Integer, defaultFrmHeight As Integer,
                            LeftOffset As Integer, TopOffset As Integer,
                            ByRef cntArrayT() As Control,
                            ByRef comHyojiKirikae As Button,
                            FntRatio As Integer, GintCount As Integer,
                            ByRef CallTASK As Task,
                            ByRef PageLow As Integer, ByRef LowPer As Integer,
                            ByRef PagePer As Integer, ByRef PageMax As Integer,
                            ByRef WidthMax As Integer, ByRef PageNow As Integer,
                            Optional ReduceText As Boolean = True)
        If frm.Enabled = False Then Exit Sub
        frm.SuspendLayout()
        Dim maxTwipsX As Integer = mdi2020.Instance.ClientRectangle.Width * 15

        Dim fr_NameWidth As Integer = CInt((1800 * FntRatio / 10 - CShort(FntRatio <> 10) * 50 - CShort(FntRatio = 13) * 280) / GSngSysFntHRatio)
        Dim Row_Height As Integer = CInt(19 * FntRatio / 10 / GSngSysFntHRatio)

        Dim fr_initialHeight As Integer = CInt(defaultFrmHeight / GSngSysFntHRatio)
        Dim fr_initialWidth As Integer
        If GintCount > 20 Then
            fr_initialWidth = mdi2020.Instance.ClientRectangle.Width
        Else
            fr_initialWidth = CInt(defaultFrmWidth / GSngSysFntHRatio)
        End If

        If fr_initialWidth * 15 < defaultFrmWidth / GSngSysFntHRatio Then
            fr_initialWidth = CInt(defaultFrmWidth / GSngSysFntHRatio)
        End If

        ' The height grows to hold LowPer rows plus TopOffset and a 585-twip margin.
        If fr_initialHeight < LowPer * Row_Height + (TopOffset + 585) / 15 / GSngSysFntHRatio Then
            fr_initialHeight = CInt(LowPer * Row_Height + (TopOffset + 585) / 15 / GSngSysFntHRatio)
        End If

        ' Columns needed for all items.
        PageLow = CInt(Int(GintCount / LowPer))
        If PageLow * LowPer < GintCount Then
            PageLow += 1
        End If

        fr_initialWidth = CInt(PageLow * fr_NameWidth / 15 + LeftOffset / 15 / GSngSysFntHRatio)

        If fr_initialWidth * 15 > maxTwipsX Then
            fr_initialWidth = CInt(maxTwipsX / 15)
        End If
        WidthMax = fr_initialWidth * 15

        ' Columns are dropped until they fit the main window.
        Do
            If PageLow > 1 AndAlso PageLow * fr_NameWidth > maxTwipsX Then
                PageLow -= 1
            Else
                Exit Do
            End If
        Loop
        If PageLow < 1 Then PageLow = 1

        fr_initialWidth = CInt((PageLow * fr_NameWidth + LeftOffset / GSngSysFntHRatio) / 15)
        WidthMax = fr_initialWidth * 15

        If fr_initialWidth * 15 >= maxTwipsX Then
            fr_initialWidth = CInt((Int((maxTwipsX - 1600) / 1800) * 1800 / LowPer * 20 + 2300 / GSngSysFntHRatio) / 15)
            frm.Top = 0
            frm.Left = 0
        Else
            PageMax = 1
        End If
        If fr_initialWidth < defaultFrmWidth / GSngSysFntHRatio Then fr_initialWidth = CInt(defaultFrmWidth / GSngSysFntHRatio)
        WidthMax = fr_initialWidth * 15

        ' PageMax is the ceiling of GintCount / PagePer; with no items PageNow falls back to 1.
        PagePer = PageLow * LowPer
        If GintCount > 0 Then
            PageMax = CInt(Int((GintCount - 1) / PagePer) + 1)
        Else
            PageMax = 0
        End If
        If PageNow > PageMax Or PageNow <= 0 Then PageNow = 1

        frm.Width = fr_initialWidth
        frm.Height = fr_initialHeight
        ' The page switch button shows only when there are at least two pages.
        If PageMax > 1 Then
            With comHyojiKirikae
                .Visible = True
                .Enabled = True
                .Left = CInt(frm.Width - .Width * 1.2)
            End With
        Else
            With comHyojiKirikae
                .Visible = False
                .Enabled = False
            End With
        End If
        ' The caller's task places the item boxes; it runs before the texts are shortened.
        CallTASK.RunSynchronously()
        If ReduceText Then CntMake.ReduceTextLength(cntArrayT, 16)
        frm.ResumeLayout(True)
    End Sub
End Module
