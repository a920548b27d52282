' Button handlers on frmTenav3 that move the working table Tenav3tblVI and its companion value
' Tenav3tblVICnt in and out of other holders. One handler hands copies to TENAOSI, shows frmJohoV
' and closes this form. Another stores a filtered copy and the form size in a numbered slot of
' TenatblV_Shitei. A third lets FrmShiteiCRLT edit the table and takes back its result.
Option Strict Off
Option Explicit On

Imports System.Drawing.Font

Partial Public Class frmTenav3
	Inherits System.Windows.Forms.Form

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		TENAOSI.TenatblVICnt = Tenav3tblVICnt
		' Both TENAOSI counters receive the same value.
		TENAOSI.TenatblVCnt = Tenav3tblVICnt
		
		' Each TENAOSI table gets its own new array from Clone, so later reassigning Tenav3tblVI
		' leaves these arrays in place.
		TENAOSI.TenatblV_Kanren = CType(Tenav3tblVI.Clone(), TENAOSI.TenaTBL())
		TENAOSI.TenatblVI = CType(Tenav3tblVI.Clone(), TENAOSI.TenaTBL())
		gintSPv3 = 0

		frmJohoV.Instance.Show()
		frmJohoV.Instance.frmJohoV_Paint(frmJohoV.Instance)
		frmJohoV.Instance.BringToFront()

		' Stores the reset value 0 under the ideaAI2026T/OPTION/SPv3 setting.
		SaveSetting("ideaAI2026T", "OPTION", "SPv3", CStr(gintSPv3))
        Close()
    End Sub

    Private Sub Pic1_KeyPress(ByRef Index As Integer, ByRef KeyAscii As Integer)

        ' Escape (27) only sets the interrupt flag while gintDAME is 1.
        If KeyAscii = 27 And gintDAME = 1 Then
            gintCHUDAN = 1
        End If
    End Sub

    Private Sub ButtonSetShitei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSetShitei.Click
        '記憶指定

        Dim IDX As Integer
        Dim strName As String
        Dim TmpTbl As New List(Of TenaTBL)
        If Tenav3tblVI IsNot Nothing AndAlso Tenav3tblVI.Length > 0 Then
            gintUpdateFlg = 1

            For IDX = 0 To Tenav3tblVI.Length - 1
                ' Row 0 is always kept; other rows need a positive crltNumV and a nonzero
                ' crltVkind. Example: if row 2 has crltNumV 0, rows 0, 1 and 3 are kept.
                If IDX = 0 OrElse (Tenav3tblVI(IDX).crltNumV > 0 AndAlso Tenav3tblVI(IDX).crltVkind <> 0) Then
                    TmpTbl.Add(Tenav3tblVI(IDX))
                End If
            Next

            ' The slot is SelectedIndex+1, so slot 0 is never written. No selection (-1) or an
            ' index past the array falls through to slot 1.
            If ComboB_Shitei.SelectedIndex + 1 > 0 AndAlso ComboB_Shitei.SelectedIndex + 1 < TenatblV_Shitei.Length Then
                If TmpTbl.Count > 0 Then
                    TenatblV_Shitei(ComboB_Shitei.SelectedIndex + 1) = CType(TmpTbl.ToArray.Clone, TENAOSI.TenaTBL())
                End If
                Size_TenatblV_Shitei(ComboB_Shitei.SelectedIndex + 1) = Me.Size
            Else
                ComboB_Shitei.SelectedIndex = 0
                TenatblV_Shitei(1) = CType(TmpTbl.ToArray.Clone, TENAOSI.TenaTBL())
                Size_TenatblV_Shitei(1) = Me.Size
            End If

            ' After the else branch, SelectedIndex is 0, so this gives 1.
            IndexOfShitei = ComboB_Shitei.SelectedIndex + 1

            strName = ""
            If Str_TenatblV_Shitei_Name IsNot Nothing AndAlso Str_TenatblV_Shitei_Name.Length > IndexOfShitei AndAlso Str_TenatblV_Shitei_Name(IndexOfShitei) <> "" Then
                strName = Str_TenatblV_Shitei_Name(IndexOfShitei)
            Else
                strName = "指定情報一覧設定" & IndexOfShitei.ToString
            End If
            MessageBox.Show(mdi2020.Instance, strName & "として記憶されました。", "完了")

            ComboB_Shitei_SelectedIndexChanged(ComboB_Shitei, New EventArgs)
        End If
    End Sub

    Private Sub ButtonEditCurrentShitei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEditCurrentShitei.Click
        Dim frmShitei As New FrmShiteiCRLT

        frmShitei.CurrentParent = Me
        If Tenav3tblVI IsNot Nothing Then
            frmShitei.SourceAR = Tenav3tblVI
            frmShitei.shiteiState = 1
        End If

        Call frmShitei.ShowDialog(Me)

        If frmShitei.Canceled = False AndAlso frmShitei.SourceAR IsNot Nothing Then
            Tenav3tblVI = CType(frmShitei.SourceAR.Clone, TENAOSI.TenaTBL())
            ' Holds the last index, so it is -1 for an empty result.
            Tenav3tblVICnt = Tenav3tblVI.Length - 1
        End If
        frmShitei.Dispose()

        ' Lays the form out again for the possibly replaced table.
        frmTenav3_Resize(Me, New EventArgs)
    End Sub
End Class
