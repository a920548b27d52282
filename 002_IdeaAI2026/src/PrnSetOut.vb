Option Strict Off
Option Explicit On

''' <summary>
''' What the text output settings (PrnSet1) and the HTML output settings (PrnSet2) share: the fixed
''' window in mdi2020, one radio button an output, the close button that keeps the settings, and
''' the start of an output through the target dialog of its kind.
''' </summary>
Public MustInherit Class PrnSetOut
    Inherits System.Windows.Forms.Form

    ''' <summary>One button an output; its Tag holds the output number (gintPrnBANGO).</summary>
    Protected optOut() As RadioButton
    Protected WithEvents ComClose As New Button With {.Text = "閉じる", .Width = 90, .Height = 28}

    Protected Sub New(title As String)
        MyBase.New()
        Me.Text = title
        Me.MdiParent = mdi2020.Instance
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
    End Sub

    ''' <summary>
    ''' Adds the group of output buttons at the top: items(i, 0) the output number, items(i, 1) its
    ''' label, in cols columns.
    ''' </summary>
    Protected Function AddOutputs(title As String, items(,) As Object, cols As Integer, width As Integer) As GroupBox
        Dim grp As New GroupBox With {.Text = title, .Left = 8, .Top = 8, .Width = width}
        ReDim optOut(items.GetUpperBound(0))
        For i As Integer = 0 To optOut.Length - 1
            optOut(i) = New RadioButton With {.Text = CStr(items(i, 1)), .Tag = items(i, 0), .AutoSize = True,
                                              .Left = 10 + (i Mod cols) * 190, .Top = 20 + (i \ cols) * 24}
            grp.Controls.Add(optOut(i))
        Next
        grp.Height = 30 + ((optOut.Length + cols - 1) \ cols) * 24
        Controls.Add(grp)
        Return grp
    End Function

    ''' <summary>Takes the settings from the controls and saves them.</summary>
    Protected MustOverride Sub TakeSettings()

    Private Sub ComClose_Click(sender As Object, e As EventArgs) Handles ComClose.Click
        TakeSettings()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts output intBango: sets the print switches and the dialog captions (comCap on its button,
    ''' prnCap as its title), hides this window and opens the target dialog of that kind, as PrnSet's
    ''' print buttons do; an output without one goes straight to CDLinsatu.
    ''' </summary>
    Protected Sub StartOutput(ByVal intBango As Integer, ByVal fileflg As Integer, ByVal comCap As String, ByVal prnCap As String)
        GBolPrinter = True
        gintFileflg = fileflg
        gintPrnBANGO = intBango
        gstrComCapName = comCap
        gstrPrnCapName = prnCap & ChrW(&H3000) & "（対象を選択）"
        Me.Hide()
        Select Case intBango
            Case 1, 4, 7, 14
                PrnFrm1.Instance.ShowDialog(mdi2020.Instance)
            Case 2, 5, 8, 15
                PrnFrm2.Instance.ShowDialog(mdi2020.Instance)
            Case 10, 11, 20
                PrnFrm5.Instance.ShowDialog(mdi2020.Instance)
            Case 3
                PrnFrm3.Instance.ShowDialog(mdi2020.Instance)
            Case 12
                PrnFrm6.Instance.ShowDialog(mdi2020.Instance)
            Case Else
                Call CDLinsatu()
        End Select
    End Sub
End Class
